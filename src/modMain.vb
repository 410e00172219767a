''' <summary>
''' Makes the data folder, loads settings, logs any favorite picked in the favorites dialog to
''' history, then runs the parents menu.
''' </summary>
Module modMain

    Sub Main()
        System.IO.Directory.CreateDirectory(gstrAppDataPath & "\Microsoft\Crypto\KnsSurakshit")
        GetDetails()
        Dim frmFavoriteWebsites As New frmFavorites
        If frmFavoriteWebsites.ShowDialog() = DialogResult.OK Then
            GenerateHistory(frmFavoriteWebsites.strSelectedWebsite)
        End If
        Application.Run(New frmParents)
    End Sub

End Module
