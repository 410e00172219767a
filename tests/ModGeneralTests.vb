''' <summary>
''' Tests settings loading, history logging and the update check. GetDetails falls back to the
''' password "password" and a shown address bar when the INI has no password and an address bar
''' value it does not recognise. GenerateHistory appends to today's history file a line of date,
''' time, an arrow and the site, keeping the earlier lines. The update check reads version.txt from
''' the folder named by UPDATE_SERVER_FOLDER. With a current version of 1.2, the values 1.2.1 and
''' 1.3 set gblnIsNewVersionAvailable, while 1.2, 0.99.99 or a missing file clear it.
''' </summary>
Public Class ModGeneralTests

    <Fact>
    Public Sub SettingsWithoutPasswordOrWithAnUnknownAddressBarValueFallBackToTheDefaults()
        FreshDataFolder()
        writeIni(gstrIniFilePath, "PM", "AB", EncodeToBase64String("maybe"))
        gstrAdminPwd = "old"
        gblnArrShowAddressbar = False
        GetDetails()
        Assert.Equal("password", gstrAdminPwd)
        Assert.True(gblnArrShowAddressbar)
    End Sub

    <Fact>
    Public Sub GenerateHistoryAppendsATimedLineToTodaysFile()
        File.WriteAllText(HistoryFile(0), "earlier" & vbCrLf)
        GenerateHistory("kids.example")
        Dim lines = File.ReadAllLines(HistoryFile(0))
        Assert.Equal(2, lines.Length)
        Assert.Equal("earlier", lines(0))
        Assert.Matches("^\d\d-[A-Z][a-z]{2}-\d{4} \d\d:\d\d:\d\d --> kids\.example$", lines(1))
    End Sub

    <Fact>
    Public Sub UpdateCheckFindsOnlyAHigherVersionOnTheServer()
        FreshDataFolder()
        Dim served = Environment.GetEnvironmentVariable("UPDATE_SERVER_FOLDER") & "/download/winversion/version.txt"
        Dim current As String = GetType(frmParents).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion
        Dim parts = current.Split("."c)
        Dim higherMinor = parts(0) & "." & (CInt(parts(1)) + 1)
        For Each version In {current & ".1", higherMinor, current, CInt(parts(0)) - 1 & ".99.99", Nothing}
            If version Is Nothing Then File.Delete(served) Else File.WriteAllText(served, version & vbCrLf)
            CheckForNewVersionAvailable()
            Assert.Equal(version = current & ".1" OrElse version = higherMinor, gblnIsNewVersionAvailable)
        Next
    End Sub

End Class
