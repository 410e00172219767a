<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParents
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParents))
        Me.txtAdminPassword = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBW1 = New System.Windows.Forms.TextBox()
        Me.txtBW2 = New System.Windows.Forms.TextBox()
        Me.txtBW3 = New System.Windows.Forms.TextBox()
        Me.txtBW6 = New System.Windows.Forms.TextBox()
        Me.txtBW5 = New System.Windows.Forms.TextBox()
        Me.txtBW4 = New System.Windows.Forms.TextBox()
        Me.txtBW9 = New System.Windows.Forms.TextBox()
        Me.txtBW8 = New System.Windows.Forms.TextBox()
        Me.txtBW7 = New System.Windows.Forms.TextBox()
        Me.txtFW9 = New System.Windows.Forms.TextBox()
        Me.txtFW8 = New System.Windows.Forms.TextBox()
        Me.txtFW7 = New System.Windows.Forms.TextBox()
        Me.txtFW6 = New System.Windows.Forms.TextBox()
        Me.txtFW5 = New System.Windows.Forms.TextBox()
        Me.txtFW4 = New System.Windows.Forms.TextBox()
        Me.txtFW3 = New System.Windows.Forms.TextBox()
        Me.txtFW2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFW1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lnkDownloadHistrory = New System.Windows.Forms.LinkLabel()
        Me.chkShowAddressBar = New System.Windows.Forms.CheckBox()
        Me.btnSaveClose = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'txtAdminPassword
        '
        Me.txtAdminPassword.Location = New System.Drawing.Point(121, 11)
        Me.txtAdminPassword.Name = "txtAdminPassword"
        Me.txtAdminPassword.Size = New System.Drawing.Size(225, 20)
        Me.txtAdminPassword.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Change password:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Block websites:"
        '
        'txtBW1
        '
        Me.txtBW1.Location = New System.Drawing.Point(121, 53)
        Me.txtBW1.Name = "txtBW1"
        Me.txtBW1.Size = New System.Drawing.Size(225, 20)
        Me.txtBW1.TabIndex = 3
        '
        'txtBW2
        '
        Me.txtBW2.Location = New System.Drawing.Point(352, 53)
        Me.txtBW2.Name = "txtBW2"
        Me.txtBW2.Size = New System.Drawing.Size(225, 20)
        Me.txtBW2.TabIndex = 4
        '
        'txtBW3
        '
        Me.txtBW3.Location = New System.Drawing.Point(583, 53)
        Me.txtBW3.Name = "txtBW3"
        Me.txtBW3.Size = New System.Drawing.Size(225, 20)
        Me.txtBW3.TabIndex = 5
        '
        'txtBW6
        '
        Me.txtBW6.Location = New System.Drawing.Point(583, 79)
        Me.txtBW6.Name = "txtBW6"
        Me.txtBW6.Size = New System.Drawing.Size(225, 20)
        Me.txtBW6.TabIndex = 8
        '
        'txtBW5
        '
        Me.txtBW5.Location = New System.Drawing.Point(352, 79)
        Me.txtBW5.Name = "txtBW5"
        Me.txtBW5.Size = New System.Drawing.Size(225, 20)
        Me.txtBW5.TabIndex = 7
        '
        'txtBW4
        '
        Me.txtBW4.Location = New System.Drawing.Point(121, 79)
        Me.txtBW4.Name = "txtBW4"
        Me.txtBW4.Size = New System.Drawing.Size(225, 20)
        Me.txtBW4.TabIndex = 6
        '
        'txtBW9
        '
        Me.txtBW9.Location = New System.Drawing.Point(583, 105)
        Me.txtBW9.Name = "txtBW9"
        Me.txtBW9.Size = New System.Drawing.Size(225, 20)
        Me.txtBW9.TabIndex = 11
        '
        'txtBW8
        '
        Me.txtBW8.Location = New System.Drawing.Point(352, 105)
        Me.txtBW8.Name = "txtBW8"
        Me.txtBW8.Size = New System.Drawing.Size(225, 20)
        Me.txtBW8.TabIndex = 10
        '
        'txtBW7
        '
        Me.txtBW7.Location = New System.Drawing.Point(121, 105)
        Me.txtBW7.Name = "txtBW7"
        Me.txtBW7.Size = New System.Drawing.Size(225, 20)
        Me.txtBW7.TabIndex = 9
        '
        'txtFW9
        '
        Me.txtFW9.Location = New System.Drawing.Point(583, 199)
        Me.txtFW9.Name = "txtFW9"
        Me.txtFW9.Size = New System.Drawing.Size(225, 20)
        Me.txtFW9.TabIndex = 21
        '
        'txtFW8
        '
        Me.txtFW8.Location = New System.Drawing.Point(352, 199)
        Me.txtFW8.Name = "txtFW8"
        Me.txtFW8.Size = New System.Drawing.Size(225, 20)
        Me.txtFW8.TabIndex = 20
        '
        'txtFW7
        '
        Me.txtFW7.Location = New System.Drawing.Point(121, 199)
        Me.txtFW7.Name = "txtFW7"
        Me.txtFW7.Size = New System.Drawing.Size(225, 20)
        Me.txtFW7.TabIndex = 19
        '
        'txtFW6
        '
        Me.txtFW6.Location = New System.Drawing.Point(583, 173)
        Me.txtFW6.Name = "txtFW6"
        Me.txtFW6.Size = New System.Drawing.Size(225, 20)
        Me.txtFW6.TabIndex = 18
        '
        'txtFW5
        '
        Me.txtFW5.Location = New System.Drawing.Point(352, 173)
        Me.txtFW5.Name = "txtFW5"
        Me.txtFW5.Size = New System.Drawing.Size(225, 20)
        Me.txtFW5.TabIndex = 17
        '
        'txtFW4
        '
        Me.txtFW4.Location = New System.Drawing.Point(121, 173)
        Me.txtFW4.Name = "txtFW4"
        Me.txtFW4.Size = New System.Drawing.Size(225, 20)
        Me.txtFW4.TabIndex = 16
        '
        'txtFW3
        '
        Me.txtFW3.Location = New System.Drawing.Point(583, 147)
        Me.txtFW3.Name = "txtFW3"
        Me.txtFW3.Size = New System.Drawing.Size(225, 20)
        Me.txtFW3.TabIndex = 15
        '
        'txtFW2
        '
        Me.txtFW2.Location = New System.Drawing.Point(352, 147)
        Me.txtFW2.Name = "txtFW2"
        Me.txtFW2.Size = New System.Drawing.Size(225, 20)
        Me.txtFW2.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 43)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Add websites to favorites:"
        '
        'txtFW1
        '
        Me.txtFW1.Location = New System.Drawing.Point(121, 147)
        Me.txtFW1.Name = "txtFW1"
        Me.txtFW1.Size = New System.Drawing.Size(225, 20)
        Me.txtFW1.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(21, 260)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(215, 22)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "DOWNLOAD LAST 7 DAYS HISTORY"
        '
        'lnkDownloadHistrory
        '
        Me.lnkDownloadHistrory.AutoSize = True
        Me.lnkDownloadHistrory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkDownloadHistrory.Location = New System.Drawing.Point(21, 279)
        Me.lnkDownloadHistrory.Name = "lnkDownloadHistrory"
        Me.lnkDownloadHistrory.Size = New System.Drawing.Size(80, 13)
        Me.lnkDownloadHistrory.TabIndex = 23
        Me.lnkDownloadHistrory.TabStop = True
        Me.lnkDownloadHistrory.Text = "CLICK HERE"
        '
        'chkShowAddressBar
        '
        Me.chkShowAddressBar.AutoSize = True
        Me.chkShowAddressBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowAddressBar.Location = New System.Drawing.Point(21, 316)
        Me.chkShowAddressBar.Name = "chkShowAddressBar"
        Me.chkShowAddressBar.Size = New System.Drawing.Size(127, 17)
        Me.chkShowAddressBar.TabIndex = 24
        Me.chkShowAddressBar.Text = "Show address bar"
        Me.chkShowAddressBar.UseVisualStyleBackColor = True
        '
        'btnSaveClose
        '
        Me.btnSaveClose.Location = New System.Drawing.Point(698, 297)
        Me.btnSaveClose.Name = "btnSaveClose"
        Me.btnSaveClose.Size = New System.Drawing.Size(110, 36)
        Me.btnSaveClose.TabIndex = 25
        Me.btnSaveClose.Text = "Save and close"
        Me.btnSaveClose.UseVisualStyleBackColor = True
        '
        'frmParents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 341)
        Me.Controls.Add(Me.btnSaveClose)
        Me.Controls.Add(Me.chkShowAddressBar)
        Me.Controls.Add(Me.lnkDownloadHistrory)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFW9)
        Me.Controls.Add(Me.txtFW8)
        Me.Controls.Add(Me.txtFW7)
        Me.Controls.Add(Me.txtFW6)
        Me.Controls.Add(Me.txtFW5)
        Me.Controls.Add(Me.txtFW4)
        Me.Controls.Add(Me.txtFW3)
        Me.Controls.Add(Me.txtFW2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFW1)
        Me.Controls.Add(Me.txtBW9)
        Me.Controls.Add(Me.txtBW8)
        Me.Controls.Add(Me.txtBW7)
        Me.Controls.Add(Me.txtBW6)
        Me.Controls.Add(Me.txtBW5)
        Me.Controls.Add(Me.txtBW4)
        Me.Controls.Add(Me.txtBW3)
        Me.Controls.Add(Me.txtBW2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBW1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAdminPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParents"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parents Menu"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAdminPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBW1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW2 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW3 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW6 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW5 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW9 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW8 As System.Windows.Forms.TextBox
    Friend WithEvents txtBW7 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW9 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW8 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW7 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW6 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW5 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFW2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFW1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lnkDownloadHistrory As System.Windows.Forms.LinkLabel
    Friend WithEvents chkShowAddressBar As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveClose As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
