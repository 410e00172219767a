''' <summary>
''' Shows and edits shared global settings: an admin password, nine BW entries, nine FW entries and
''' an address-bar flag. Load copies the globals into the controls, and Save copies them back, calls
''' SetDetails, then closes. The link exports the last seven days of history files into one text
''' file the user picks.
''' </summary>
Public Class frmParents

	Private Sub frmParents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Each textbox maps to one array index (txtBW1 to index 0, up to txtBW9 to index 8), and
		' the save handler must use the same mapping.
		txtAdminPassword.Text = gstrAdminPwd
		txtBW1.Text = gstrArrBW(0)
		txtBW2.Text = gstrArrBW(1)
		txtBW3.Text = gstrArrBW(2)
		txtBW4.Text = gstrArrBW(3)
		txtBW5.Text = gstrArrBW(4)
		txtBW6.Text = gstrArrBW(5)
		txtBW7.Text = gstrArrBW(6)
		txtBW8.Text = gstrArrBW(7)
		txtBW9.Text = gstrArrBW(8)

		txtFW1.Text = gstrArrFW(0)
		txtFW2.Text = gstrArrFW(1)
		txtFW3.Text = gstrArrFW(2)
		txtFW4.Text = gstrArrFW(3)
		txtFW5.Text = gstrArrFW(4)
		txtFW6.Text = gstrArrFW(5)
		txtFW7.Text = gstrArrFW(6)
		txtFW8.Text = gstrArrFW(7)
		txtFW9.Text = gstrArrFW(8)

		If gblnArrShowAddressbar = True Then
			chkShowAddressBar.Checked = True
		Else
			chkShowAddressBar.Checked = False
		End If

	End Sub


	Private Sub btnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveClose.Click
		' An empty password cancels the whole save, so no global changes and the form stays open.
		If txtAdminPassword.Text = "" Then
			MessageBox.Show("Please enter password.", "Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtAdminPassword.Focus()
			Exit Sub
		Else
			gstrAdminPwd = txtAdminPassword.Text
			gstrArrBW(0) = Me.txtBW1.Text
			gstrArrBW(1) = Me.txtBW2.Text
			gstrArrBW(2) = Me.txtBW3.Text
			gstrArrBW(3) = Me.txtBW4.Text
			gstrArrBW(4) = Me.txtBW5.Text
			gstrArrBW(5) = Me.txtBW6.Text
			gstrArrBW(6) = Me.txtBW7.Text
			gstrArrBW(7) = Me.txtBW8.Text
			gstrArrBW(8) = Me.txtBW9.Text

			gstrArrFW(0) = Me.txtFW1.Text
			gstrArrFW(1) = Me.txtFW2.Text
			gstrArrFW(2) = Me.txtFW3.Text
			gstrArrFW(3) = Me.txtFW4.Text
			gstrArrFW(4) = Me.txtFW5.Text
			gstrArrFW(5) = Me.txtFW6.Text
			gstrArrFW(6) = Me.txtFW7.Text
			gstrArrFW(7) = Me.txtFW8.Text
			gstrArrFW(8) = Me.txtFW9.Text

			If chkShowAddressBar.Checked = True Then
				gblnArrShowAddressbar = True
			Else
				gblnArrShowAddressbar = False
			End If

			' SetDetails runs only after every global has been assigned, so it sees the complete
			' new set of values.
			SetDetails()
			Me.Close()
		End If
	End Sub

	Private Sub lnkDownloadHistrory_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDownloadHistrory.LinkClicked
		Dim dtimebefore As DateTime = DateTime.Today
		Dim strFileName As String = ""
		Dim intCtr, intFilecnt As Integer
		Dim strFileArr(6) As String
		Dim arrstring() As String
		Dim dtimeFile As DateTime
		Dim strFilePath As String = ""
		intCtr = 7
		intFilecnt = 0

		SaveFileDialog1.Title = "Download Last 7 Days Histroy"
		SaveFileDialog1.Filter = "Text File (*.txt)|*.txt"
		SaveFileDialog1.FilterIndex = 1
		If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
		strFilePath = ""
		strFilePath = SaveFileDialog1.FileName

		If Trim(strFilePath) = "" Then
		Else
			' Creates or empties the target file first, so exporting again to the same file does
			' not repeat old content.
			System.IO.File.WriteAllText(strFilePath, "")

			intFilecnt = 0
			' Fills the names oldest first: intCtr 6 gives today minus six days at index 0, and
			' intCtr 0 gives today at index 6, each formatted ddMMyyyy with ".lic" added.
			intCtr = 6
			Do While intCtr >= 0
				dtimeFile = DateAdd(DateInterval.Day, -1 * intCtr, dtimebefore)
				strFileArr(intFilecnt) = Format(dtimeFile, "ddMMyyyy") & ".lic"
				intFilecnt = intFilecnt + 1
				intCtr = intCtr - 1
			Loop


			For intCtr = 0 To 6
				strFileName = gstrHistoryFilePath & "\" & strFileArr(intCtr)
				' Days with no history file are skipped without notice, and a blank line follows
				' each file that is copied.
				If System.IO.File.Exists(strFileName) = True Then
					arrstring = System.IO.File.ReadAllLines(strFileName)
					System.IO.File.AppendAllLines(strFilePath, arrstring)
					System.IO.File.AppendAllText(strFilePath, vbNewLine)
				End If
			Next intCtr


		End If

	End Sub
End Class
