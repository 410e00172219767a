''' <summary>
''' Runs Main from start to end with its windows answered in turn. With no data folder, Main creates
''' it and shows "Favorite Websites". Closing that dialog without a choice leads to "Parents Menu",
''' which shows the default password "password" and a checked address bar. The second test saves
''' settings with SetDetails and then clears the globals, so the parents menu can only show what
''' GetDetails inside Main loaded from the INI. Choosing index 2 and OK records the third favorite,
''' so the last line of today's history file ends with " --&gt; fav3.example".
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartCreatesTheDataFolderAndShowsFavoritesThenTheParentsMenuWithDefaults()
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        Dim shown As New List(Of String)
        Using AnswerWindows(
            Sub(favorites)
                shown.Add(favorites.Text)
                favorites.Close()
            End Sub,
            Sub(parents)
                shown.Add(parents.Text & ": " & CType(parents, frmParents).txtAdminPassword.Text & ", " & CType(parents, frmParents).chkShowAddressBar.Checked)
                parents.Close()
            End Sub)
            modMain.Main()
        End Using
        Assert.True(Directory.Exists(DataFolder))
        Assert.Equal({"Favorite Websites", "Parents Menu: password, True"}, shown)
    End Sub

    <Fact>
    Public Sub StartRecordsTheChosenSiteAndTheParentsMenuShowsTheSavedSettings()
        FreshDataFolder()
        gstrAdminPwd = "secret"
        Dim blocked = Enumerable.Range(1, 9).Select(Function(n) "block" & n & ".example").ToArray()
        Dim favourites = Enumerable.Range(1, 9).Select(Function(n) "fav" & n & ".example").ToArray()
        gstrArrBW = blocked
        gstrArrFW = favourites
        gblnArrShowAddressbar = False
        SetDetails()
        gstrAdminPwd = ""
        gstrArrBW = New String(8) {}
        gstrArrFW = New String(8) {}
        Dim shown As New List(Of String)
        Using AnswerWindows(
            Sub(favorites)
                CType(favorites, frmFavorites).cboFavorites.SelectedIndex = 2
                CType(favorites, frmFavorites).OK_Button.PerformClick()
            End Sub,
            Sub(parents)
                shown.Add(CType(parents, frmParents).txtAdminPassword.Text)
                For n = 1 To 9
                    shown.Add(parents.Controls("txtBW" & n).Text)
                Next
                For n = 1 To 9
                    shown.Add(parents.Controls("txtFW" & n).Text)
                Next
                shown.Add(CType(parents, frmParents).chkShowAddressBar.Checked)
                parents.Close()
            End Sub)
            modMain.Main()
        End Using
        Dim expected As New List(Of String) From {"secret"}
        expected.AddRange(blocked)
        expected.AddRange(favourites)
        expected.Add("False")
        Assert.Equal(expected, shown)
        Assert.EndsWith(" --> fav3.example", File.ReadAllLines(HistoryFile(0)).Last())
    End Sub

End Class
