''' <summary>
''' Dialog that lists the trimmed, non-blank entries of the shared array gstrArrFW and returns the
''' chosen text in strSelectedWebsite, which stays empty unless OK is pressed.
''' </summary>
Public Class frmFavorites
    Public strSelectedWebsite As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Reads Text rather than the selected item, so whatever the box currently shows is
        ' returned.
        Me.strSelectedWebsite = Me.cboFavorites.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.strSelectedWebsite = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmFavorites_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.strSelectedWebsite = ""

        Dim Cntr As Integer

        ' Only indexes 0 through 8 are read; whitespace-only entries are skipped.
        For Cntr = 0 To 8
            If Trim(gstrArrFW(Cntr)) <> "" Then
                Me.cboFavorites.Items.Add(Trim(gstrArrFW(Cntr)))
            End If
        Next

        ' With no favorites, OK stays disabled, so only Cancel or closing the form can end it.
        If Me.cboFavorites.Items.Count > 0 Then
            Me.cboFavorites.SelectedIndex = 0
            Me.OK_Button.Enabled = True
        Else
            Me.OK_Button.Enabled = False
        End If

    End Sub
End Class
