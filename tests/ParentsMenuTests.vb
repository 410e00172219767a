''' <summary>
''' Tests the parents menu's save and history download. With a blank password, Save and Close shows
''' "Please enter password.", keeps the form open and writes no INI. With a password and nine
''' blocked and nine favorite sites, it closes the form and writes every value Base64-encoded under
''' keys such as PD, AB and BW8; BW8 holds the ninth box, so the keys count from zero. GetDetails
''' then reads every value back into the globals, for both address bar states. Downloading history
''' writes the files of the last seven days, oldest first, each day's text followed by an empty
''' line, and leaves out the file from seven days ago. Cancelling the save dialog leaves the target
''' and the history folder as they were. ClickDownloadHistory invokes the private link handler by
''' reflection, with the link label as sender.
''' </summary>
Public Class ParentsMenuTests

    <Fact>
    Public Sub SaveAndCloseWithABlankPasswordWarnsSavesNothingAndStaysOpen()
        FreshDataFolder()
        Dim parents As New frmParents
        parents.Show()
        parents.txtAdminPassword.Text = ""
        parents.txtBW1.Text = "unsaved.example"
        Dim message As String = Nothing
        Using AnswerWindows(
            Sub(box)
                message = MessageText(box)
                box.Close()
            End Sub)
            parents.btnSaveClose.PerformClick()
        End Using
        Assert.Equal("Please enter password.", message)
        Assert.True(parents.Visible)
        Assert.False(File.Exists(gstrIniFilePath))
        parents.Close()
    End Sub

    <Fact>
    Public Sub SaveAndCloseSavesEveryValueAsBase64AndCloses()
        For Each showAddressBar In {True, False}
            FreshDataFolder()
            Dim parents As New frmParents
            parents.Show()
            parents.txtAdminPassword.Text = "secret"
            For n = 1 To 9
                parents.Controls("txtBW" & n).Text = "block" & n
                parents.Controls("txtFW" & n).Text = "fav" & n
            Next
            parents.chkShowAddressBar.Checked = showAddressBar
            Using AnswerWindows()
                parents.btnSaveClose.PerformClick()
            End Using
            Assert.True(parents.IsDisposed)
            Dim ini = File.ReadAllLines(gstrIniFilePath)
            Assert.Contains("PD=c2VjcmV0", ini)
            Assert.Contains("BW8=YmxvY2s5", ini)
            Assert.Contains("AB=" & If(showAddressBar, "VFJVRQ==", "RkFMU0U="), ini)
            gstrAdminPwd = ""
            gstrArrBW = New String(8) {}
            gstrArrFW = New String(8) {}
            gblnArrShowAddressbar = Not showAddressBar
            GetDetails()
            Assert.Equal("secret", gstrAdminPwd)
            Assert.Equal(Enumerable.Range(1, 9).Select(Function(n) "block" & n), gstrArrBW)
            Assert.Equal(Enumerable.Range(1, 9).Select(Function(n) "fav" & n), gstrArrFW)
            Assert.Equal(showAddressBar, gblnArrShowAddressbar)
        Next
    End Sub

    <Fact>
    Public Sub DownloadHistoryWritesTheLastSevenDaysOldestFirstAndNothingWhenCancelled()
        For Each daysAgo In {0, 6, 7}
            File.WriteAllText(HistoryFile(daysAgo), "day " & daysAgo & vbCrLf)
        Next
        Dim target = gstrHistoryFilePath & "/history.txt"
        File.Delete(target)
        Dim parents As New frmParents
        parents.Show()
        Using AnswerWindows(Sub(dialog) SaveAs(dialog, target))
            ClickDownloadHistory(parents)
        End Using
        Assert.Equal({"day 6", "", "day 0", ""}, File.ReadAllLines(target))

        File.WriteAllText(target, "kept")
        Dim filesBefore = Directory.GetFiles(gstrHistoryFilePath)
        Using AnswerWindows(Sub(dialog) dialog.Close())
            ClickDownloadHistory(parents)
        End Using
        parents.Close()
        Assert.Equal(filesBefore, Directory.GetFiles(gstrHistoryFilePath))
        Assert.Equal("kept", File.ReadAllText(target))
    End Sub

    Private Shared Sub ClickDownloadHistory(parents As frmParents)
        GetType(frmParents).GetMethod("lnkDownloadHistrory_LinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(parents, {parents.lnkDownloadHistrory, Nothing})
    End Sub

End Class
