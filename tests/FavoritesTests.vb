''' <summary>
''' Checks the favorites dialog against the shared favorites array, answering its modal window
''' through AnswerWindows while ShowDialog runs. The list shows trimmed entries in their order,
''' skipping empty and all-space ones, with the first selected. Choosing index 1 and OK returns OK
''' and sets strSelectedWebsite to the second listed site. Cancel returns Cancel and leaves the
''' selection empty. A real site leaves OK enabled, while a lone all-space entry leaves it disabled.
''' </summary>
Public Class FavoritesTests

    <Fact>
    Public Sub FavoritesListsTrimmedSitesLeavingOutBlanksAndOkGivesTheChosenOne()
        gstrArrFW = {" kids.example ", "", "   ", "games.example", "", "", "", "", "zoo.example"}
        Dim favorites As New frmFavorites
        Dim listed As String() = Nothing
        Dim firstSelected As Integer = -1
        Using AnswerWindows(
            Sub(window)
                listed = favorites.cboFavorites.Items.Cast(Of String)().ToArray()
                firstSelected = favorites.cboFavorites.SelectedIndex
                favorites.cboFavorites.SelectedIndex = 1
                favorites.OK_Button.PerformClick()
            End Sub)
            Assert.Equal(DialogResult.OK, favorites.ShowDialog())
        End Using
        Assert.Equal({"kids.example", "games.example", "zoo.example"}, listed)
        Assert.Equal(0, firstSelected)
        Assert.Equal("games.example", favorites.strSelectedWebsite)
    End Sub

    <Fact>
    Public Sub FavoritesCancelGivesNothingAndNoFavoritesLeavesOkDisabled()
        For Each site In {"kids.example", " "}
            gstrArrFW = {site, "", "", "", "", "", "", "", ""}
            Dim favorites As New frmFavorites
            Dim okEnabled As Boolean
            Using AnswerWindows(
                Sub(window)
                    okEnabled = favorites.OK_Button.Enabled
                    favorites.Cancel_Button.PerformClick()
                End Sub)
                Assert.Equal(DialogResult.Cancel, favorites.ShowDialog())
            End Using
            Assert.Equal(site <> " ", okEnabled)
            Assert.Equal("", favorites.strSelectedWebsite)
        Next
    End Sub

End Class
