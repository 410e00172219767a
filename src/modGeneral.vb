''' <summary>
''' Holds the program's shared settings and helpers, and pulls them from or pushes them to an INI
''' file in the user's application-data folder. GetDetails and SetDetails use the same keys and the
''' same encoding (UTF-8 bytes, then Base64), so whatever one writes the other reads back into the
''' public fields. Other helpers append timestamped lines to a daily history file, close newly
''' opened iexplore main windows, and check a downloaded version file against the running version.
''' Every routine works on the module's public fields, which act as global state.
''' </summary>
Module modGeneral

    Public gblnIsApplicationLoaded As Boolean = False

#Region "Common Declarations"
    ' Declare Variables for Ini Read/Write Purposes
    Public gstrAdminPwd As String = "password"
    ''' <summary>
    ''' Declared with upper bound 8, so it holds nine entries, indices 0 through 8, matching the
    ''' 0-to-8 loops in GetDetails and SetDetails.
    ''' </summary>
    Public gstrArrBW(8) As String
    Public gstrArrFW(8) As String
    Public gblnArrShowAddressbar As Boolean = True

    ' Declare Variables for Application Paths
    Public gstrAppPath As String = System.Windows.Forms.Application.StartupPath
    Public gstrAppDataPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    ''' <summary>
    ''' Path of the INI file that GetDetails and SetDetails read and write, in a folder under the
    ''' roaming application-data folder.
    ''' </summary>
    Public gstrIniFilePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Crypto\KnsSurakshit\KnsSurakshit.ini"
    ''' <summary>
    ''' Folder where GenerateHistory creates one file per day.
    ''' </summary>
    Public gstrHistoryFilePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Public gstrSystem32Path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
    Public gstrAdultSitesDomainList As String
    Public gstrAdultSitesURLsList As String

    Public Const INTTRIALDAYS As Integer = 7

#End Region

#Region "Common Functions"

    Public Sub writeIni(ByVal iniFileName As String, ByVal Section As String, ByVal ParamName As String, ByVal ParamVal As String)
        ' The API creates the file, section or key if needed and overwrites any existing value for
        ' the key.
        WritePrivateProfileString(Section, ParamName, ParamVal, iniFileName)
    End Sub

    Public Function ReadIni(ByVal IniFileName As String, ByVal Section As String, ByVal ParamName As String, ByVal ParamDefault As String) As String
        Dim RetVal As String
        Dim NumChars As Long
        ' The API copies into this 1024-character buffer, so a longer stored value comes back
        ' truncated.
        RetVal = Space(1024)
        ' Returns how many characters were copied, excluding the terminator; a missing key yields
        ' ParamDefault instead.
        NumChars = GetPrivateProfileString(Section, ParamName, ParamDefault, RetVal, Len(RetVal), IniFileName)
        ' Cuts the space padding, e.g. a stored "abc" gives NumChars 3 and returns "abc".
        ReadIni = Left(RetVal, NumChars)
    End Function

    Public Sub GetDetails()
        Dim strEncValue As String = ""
        Dim bByteArray() As Byte
        Dim i As Integer
        ' An absent key reads as empty, Base64 decoding of an empty string gives no bytes, and the
        ' result is an empty string; text that is not valid Base64 makes FromBase64 throw, and
        ' nothing here catches it.
        strEncValue = ReadIni(gstrIniFilePath, "PM", "PD", "")
        bByteArray = FromBase64(strEncValue)
        gstrAdminPwd = GetStringFromByteArray(bByteArray)

        ' An empty stored value falls back to the same default as the field initialiser.
        If gstrAdminPwd = "" Then
            gstrAdminPwd = "password"
        End If

        ' Keys BW0..BW8 and FW0..FW8 fill the two nine-slot arrays pairwise.
        For i = 0 To 8
            strEncValue = ReadIni(gstrIniFilePath, "PM", "BW" & i, "")
            bByteArray = FromBase64(strEncValue)
            gstrArrBW(i) = GetStringFromByteArray(bByteArray)
            strEncValue = ReadIni(gstrIniFilePath, "PM", "FW" & i, "")
            bByteArray = FromBase64(strEncValue)
            gstrArrFW(i) = GetStringFromByteArray(bByteArray)
        Next

        strEncValue = ReadIni(gstrIniFilePath, "PM", "AB", "")
        bByteArray = FromBase64(strEncValue)
        strEncValue = GetStringFromByteArray(bByteArray)

        ' Only a value matching "FALSE" in any letter case hides the address bar; empty or any
        ' other text keeps it shown.
        If strEncValue = "" Then
            gblnArrShowAddressbar = True
        ElseIf UCase(strEncValue) = "TRUE" Then
            gblnArrShowAddressbar = True
        ElseIf UCase(strEncValue) = "FALSE" Then
            gblnArrShowAddressbar = False
        Else
            gblnArrShowAddressbar = True
        End If

    End Sub

    Public Sub SetDetails()
        Dim strEncValue As String = ""
        Dim bByteArray() As Byte
        Dim i As Integer
        ' Writes the same keys GetDetails reads, each as UTF-8 bytes turned into Base64.
        bByteArray = GetByteArrayFromString(gstrAdminPwd)
        strEncValue = ToBase64(bByteArray)
        writeIni(gstrIniFilePath, "PM", "PD", strEncValue)

        For i = 0 To 8
            bByteArray = GetByteArrayFromString(gstrArrBW(i))
            strEncValue = ToBase64(bByteArray)
            writeIni(gstrIniFilePath, "PM", "BW" & i, strEncValue)

            bByteArray = GetByteArrayFromString(gstrArrFW(i))
            strEncValue = ToBase64(bByteArray)
            writeIni(gstrIniFilePath, "PM", "FW" & i, strEncValue)
        Next

        If gblnArrShowAddressbar Then
            strEncValue = "TRUE"
        Else
            strEncValue = "FALSE"
        End If

        ' The flag is stored as the Base64 of "TRUE" or "FALSE", the only two texts GetDetails
        ' compares against.
        bByteArray = GetByteArrayFromString(strEncValue)
        strEncValue = ToBase64(bByteArray)
        writeIni(gstrIniFilePath, "PM", "AB", strEncValue)
    End Sub

    ''' <summary>
    ''' Convenience wrapper combining GetByteArrayFromString and ToBase64; DecodeFromBase64String
    ''' below reverses it.
    ''' </summary>
    Public Function EncodeToBase64String(ByVal strString As String) As String
        Dim bByteArray() As Byte
        Dim strValue As String = ""
        bByteArray = GetByteArrayFromString(strString)
        strValue = ToBase64(bByteArray)
        Return strValue
    End Function
    Public Function DecodeFromBase64String(ByVal strString As String) As String
        Dim bByteArray() As Byte
        Dim strValue As String = ""
        bByteArray = FromBase64(strString)
        strValue = GetStringFromByteArray(bByteArray)
        Return strValue
    End Function

    Public Function ToBase64(ByVal data() As Byte) As String
        If (data Is Nothing) Then Throw New ArgumentNullException("data")
        Return Convert.ToBase64String(data)
    End Function

    Public Function FromBase64(ByVal base64 As String) As Byte()
        If (base64 Is Nothing) Then Throw New ArgumentNullException("base64")
        Return Convert.FromBase64String(base64)
    End Function

    Public Function GetByteArrayFromString(ByVal strData As String) As Byte()
        Dim bData As Byte()
        bData = System.Text.Encoding.UTF8.GetBytes(strData)
        Return bData
    End Function

    Public Function GetStringFromByteArray(ByVal data As Byte()) As String
        Dim strData As String
        strData = System.Text.Encoding.UTF8.GetString(data)
        Return strData
    End Function

    Public Sub GenerateHistory(ByVal strText As String)
        ' One file per day, named from the day, month and four-digit year digits with a .lic
        ' extension, so entries from the same day share a file.
        Dim strHistFilePath As String = Format(Now, "ddMMyyyy") & ".lic"
        ' Each entry becomes one line, the current timestamp, an arrow, then the text.
        strText = Format(Now, "dd-MMM-yyyy hh:mm:ss") & " --> " & strText & vbCrLf
        ' AppendAllText creates the file when it does not yet exist.
        System.IO.File.AppendAllText(gstrHistoryFilePath & "\" & strHistFilePath, strText)
    End Sub

#Region "Close Popup Windows"

    ''' <summary>
    ''' Grows the ByRef array one slot per found window with ReDim Preserve; if no matching process
    ''' has a main window, the caller's array is left as it was passed in.
    ''' </summary>
    Public Sub FillIEWindowsIds(ByRef strIEWindowsIds As String())
        Dim intCount As Integer
        Dim intProcessCount As Integer
        Dim oProcesses As Process() = Process.GetProcessesByName("iexplore")
        intProcessCount = oProcesses.Count
        intCount = 0
        If intProcessCount > 0 Then
            For Each p As Process In oProcesses
                ' Processes without a visible main window report a zero handle and are skipped.
                If p.MainWindowHandle <> IntPtr.Zero Then
                    ReDim Preserve strIEWindowsIds(intCount)
                    ' The handle is stored as text, and CloseIEPopupWindows turns it back into a
                    ' number with CLng.
                    strIEWindowsIds(intCount) = CInt(p.MainWindowHandle)
                    intCount = intCount + 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles in this array are spared by CloseIEPopupWindows; while it is Nothing, every found
    ''' window counts as new.
    ''' </summary>
    Public gstrOLDOpenIEWindows() As String
    Public Sub CloseIEPopupWindows()
        Dim i As Integer
        ' Starts with one empty slot, so when no window is found the loop sees only that slot and
        ' the empty check skips it.
        Dim strIEWindows(0) As String
        Dim intWindowsLen As Integer
        Dim additionalPopupWindow As Long
        FillIEWindowsIds(strIEWindows)
        intWindowsLen = strIEWindows.Length
        If intWindowsLen > 0 Then
            For i = 0 To UBound(strIEWindows)
                ' An unfilled slot is Nothing, which VB treats as equal to "".
                If strIEWindows(i) <> "" Then
                    additionalPopupWindow = CLng(strIEWindows(i))
                    If IsNewWindowId(additionalPopupWindow) Then
                        ' Posts WM_CLOSE, asking the window to close just as its close button
                        ' would.
                        SendMessage(additionalPopupWindow, WM_CLOSE, 0, 0)
                    End If
                End If
            Next
        End If
    End Sub

    Private Function IsNewWindowId(ByVal lngWindowId As Long) As Boolean
        If gstrOLDOpenIEWindows IsNot Nothing Then
            ' Linear search; any match marks the handle as already known.
            For i As Integer = 0 To UBound(gstrOLDOpenIEWindows)
                If lngWindowId = CLng(gstrOLDOpenIEWindows(i)) Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

    Private Const WM_CLOSE = &H10
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As UInt32,
    ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

#End Region

    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

#End Region

    Public gblnIsNewVersionAvailable As Boolean

    ''' <summary>
    ''' Returns the whole file trimmed, or "" when the file is missing or reading fails for any
    ''' reason.
    ''' </summary>
    Public Function GetContentOfFile(ByVal strPath As String) As String
        Try
            Dim sr As System.IO.TextReader
            Dim strtext As String
            If Not System.IO.File.Exists(strPath) Then
                GetContentOfFile = ""
                Exit Function
            End If
            sr = System.IO.File.OpenText(strPath)
            strtext = sr.ReadToEnd
            sr.Close()
            GetContentOfFile = Trim(strtext)
        Catch ex As Exception
            GetContentOfFile = ""
        End Try
    End Function

    ''' <summary>
    ''' Uses On Error, so any failure in the download, file access or version parsing jumps to label
    ''' 1, clears the flag and resumes at the exit.
    ''' </summary>
    Public Sub CheckForNewVersionAvailable()
        gblnIsNewVersionAvailable = False
        On Error GoTo 1
        Dim strCurrentVersion As String
        strCurrentVersion = Application.ProductVersion
        Dim strServerVersion As String
        ' Deleting the old copy first means a failed download cannot leave a stale version behind
        ' to compare against.
        If System.IO.File.Exists(gstrAppDataPath & "\Microsoft\Crypto\KnsSurakshit\version.txt") Then
            System.IO.File.Delete(gstrAppDataPath & "\Microsoft\Crypto\KnsSurakshit\version.txt")
        End If
        My.Computer.Network.DownloadFile("ftp://updates.example/download/winversion/version.txt", gstrAppDataPath & "\Microsoft\Crypto\KnsSurakshit\version.txt", "update_user", "YOUR_FTP_PASSWORD")
        strServerVersion = GetContentOfFile(gstrAppDataPath & "\Microsoft\Crypto\KnsSurakshit\version.txt")
        strServerVersion = Trim(strServerVersion.Replace(vbCr, "").Replace(vbLf, "").Replace(" ", ""))
        If strServerVersion = "" Then
            gblnIsNewVersionAvailable = False
        ElseIf strCurrentVersion = strServerVersion Then
            gblnIsNewVersionAvailable = False
        ElseIf New Version(strCurrentVersion) < New Version(strServerVersion) Then
            gblnIsNewVersionAvailable = True
        Else
            ' A server version older than the current one leaves the flag False, as set at the
            ' top.
            Exit Sub
        End If
2:
        Exit Sub
1:
        gblnIsNewVersionAvailable = False
        Resume 2
    End Sub

End Module
