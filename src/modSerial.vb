''' <summary>
''' Builds a machine-specific user code from the system drive's volume serial number and checks
''' serial keys with a licensing web service. GetUserCode turns each decimal digit d of the serial
''' into the hex digit of 15 - d, and GetDecValue undoes that digit by digit. The two server calls
''' send the module-level gstrUserCode with the key and map the reply text to the key itself, an
''' uppercase status text, an empty string or "ERROR...", so gstrUserCode has to be set before
''' either is called.
''' </summary>
Module modSerial

    Public gblnIsTrialVersion As Boolean = True
    Public gblnIsTrialVersionExpired As Boolean = False
    Public gstrLicenceMessage As String = "Status: "

    Public gstrUserCode As String = ""

    Public gstrLocalSerialKey As String = ""

#Region "Declarations"

    ''' <summary>
    ''' Starts as the application-data folder root; no file name is added here.
    ''' </summary>
    Public gstrLicenseFilePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

    Public gstrInstLicFilePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

#End Region

#Region "Functions"

    Public Function GetUserCode() As String
        Dim VolumeSerialNumber As Integer
        Dim MaximumComponentLength As Integer
        Dim FileSystemFlags As Integer
        Dim intNullPos As Integer
        Dim rootPathName As String
        Dim volumeName As String
        Dim fileSysName As String
        Dim strName As String = ""
        rootPathName = "C:\"
        volumeName = Space(1024)
        fileSysName = Space(1024)

        ' A zero return means the volume query failed; the user is warned and an empty code comes
        ' back.
        If GetVolumeInformation(rootPathName, volumeName, Len(volumeName), VolumeSerialNumber, MaximumComponentLength, FileSystemFlags, fileSysName, Len(fileSysName)) = 0 Then
            MessageBox.Show("Error getting User information.", "Error Getting Information", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GetUserCode = ""
            Exit Function
        End If

        ' The API writes a null-terminated name into the space-filled buffer, so the text is cut
        ' at the first null.
        intNullPos = volumeName.IndexOf(Chr(0))
        volumeName = volumeName.Substring(0, intNullPos)
        ' The serial arrives as a signed Integer; taking the absolute value keeps a minus sign out
        ' of the digit string.
        VolumeSerialNumber = Math.Abs(VolumeSerialNumber)
        strName = GetHexValue(VolumeSerialNumber)

        ' For a serial of 123 the digits 1, 2, 3 become E, D, C, giving "KIEDCDS".
        GetUserCode = "KI" & strName & "DS"

    End Function

    Public Function GetHexNum(ByVal iVal As Integer) As String
        ' Maps a decimal digit 0..9 to 15..6, returned as text that Hex converts back to a number.
        GetHexNum = 15 - iVal
    End Function

    Public Function GetHexValue(ByVal xLong As Long) As String
        Dim x As String
        Dim xi As Integer
        Dim xHex As String
        x = xLong
        xHex = ""
        For i As Integer = 1 To Len(x)
            ' Reads one decimal digit of the number's text form at a time.
            xi = CInt(Mid(x, i, 1))
            xHex = xHex & Hex(GetHexNum(xi))
        Next
        GetHexValue = xHex
    End Function

    Public Function GetDecNum(ByVal strValHex As String) As Integer
        ' Inverse of GetHexNum: parses one hex digit and subtracts it from 15, so "E" gives 1 and
        ' "C" gives 3.
        GetDecNum = 15 - CInt("&H" & strValHex)
    End Function

    Public Function GetDecValue(ByVal strHexValue As String) As String
        Dim x As String
        Dim xi As String
        Dim xDec As String
        x = strHexValue
        xDec = ""
        For i As Integer = 1 To Len(x)
            xi = Mid(x, i, 1)
            ' Turns "EDC" back into "123", recovering the digits of GetHexValue's input.
            xDec = xDec & GetDecNum(xi)
        Next
        GetDecValue = xDec
    End Function

    Public Function RegisterSerialKeyToServer(ByVal strLocalSerialKey As String) As String
        Try
            Dim WebRet As String
            Dim strWebLink As String
            Dim str As String
            ' Both values are sent in the query string as they are.
            str = "http://www.licensing.example/register/registerapplication.php?usercode=" & gstrUserCode & "&serialkey=" & strLocalSerialKey
            strWebLink = str
            Dim w As New System.Net.WebClient
            WebRet = w.DownloadString(strWebLink)
            w.Dispose()
            ' The reply is trimmed and compared without regard to case against three known
            ' phrases.
            If Trim(UCase(WebRet)) = UCase("Registered successfully.") Then
                RegisterSerialKeyToServer = strLocalSerialKey
                Exit Function
            ElseIf Trim(UCase(WebRet)) = UCase("Invalid serial key.") Then
                ' Returned in uppercase and without the server's trailing period, so callers have
                ' to compare against these exact texts.
                RegisterSerialKeyToServer = UCase("Invalid Serial Key")
                Exit Function
            ElseIf Trim(UCase(WebRet)) = UCase("Already registered.") Then
                RegisterSerialKeyToServer = UCase("Already registered.")
                Exit Function
            End If
            ' A reply matching none of the phrases yields an empty string.
            RegisterSerialKeyToServer = ""
        Catch ex As Exception
            ' Network and other failures all give this marker, which differs from every
            ' reply-based result.
            RegisterSerialKeyToServer = "ERROR..."
        End Try
    End Function

    Public Function GetSerialKeyFromServer(ByVal strLocalSerialKey As String) As String
        Try
            Dim WebRet As String
            Dim strWebLink As String
            Dim str As String
            str = "http://www.licensing.example/register/validateserialkey.php?usercode=" & gstrUserCode & "&serialkey=" & strLocalSerialKey
            strWebLink = str
            Dim w As New System.Net.WebClient
            WebRet = w.DownloadString(strWebLink)
            w.Dispose()
            ' A "yes" reply confirms the key, which is then returned as it was given.
            If Trim(UCase(WebRet)) = UCase("yes") Then
                GetSerialKeyFromServer = strLocalSerialKey
                Exit Function
            ElseIf Trim(UCase(WebRet)) = UCase("Invalid serial key.") Then
                GetSerialKeyFromServer = UCase("Invalid Serial Key")
                Exit Function
            End If
            ' Any other reply, including an "already registered" one, yields an empty string.
            GetSerialKeyFromServer = ""
        Catch ex As Exception
            GetSerialKeyFromServer = "ERROR..."
        End Try
    End Function

#End Region

End Module
