''' <summary>
''' Tests the user code and the licence server calls. GetUserCode puts one hex digit between KI and
''' DS for each decimal digit of the root volume's file system id, taken as a positive Int32. Each
''' hex digit is 15 minus the decimal digit, so 307 becomes CF8, and GetDecValue turns it back. The
''' server refuses the serial key ABCD-1234 both when registering and when validating.
''' </summary>
Public Class ModSerialTests

    <Fact>
    Public Sub UserCodeHoldsEachDigitOfTheVolumeSerialAsHexOfFifteenLessIt()
        Dim volume As Mono.Unix.Native.Statvfs
        Mono.Unix.Native.Syscall.statvfs("/", volume)
        Dim digits = Math.Abs(BitConverter.ToInt32(BitConverter.GetBytes(volume.f_fsid), 0)).ToString()
        Dim code = GetUserCode()
        Assert.Equal("KI" & String.Concat(digits.Select(Function(digit) Hex(15 - Val(digit)))) & "DS", code)
        Assert.Equal(digits, GetDecValue(code.Substring(2, code.Length - 4)))
    End Sub

    <Fact>
    Public Sub RegisteringASerialKeyIsRefusedByTheLicenceServer()
        gstrUserCode = GetUserCode()
        Assert.Equal("INVALID SERIAL KEY", RegisterSerialKeyToServer("ABCD-1234"))
    End Sub

    <Fact>
    Public Sub ValidatingASerialKeyIsRefusedByTheLicenceServer()
        gstrUserCode = GetUserCode()
        Assert.Equal("INVALID SERIAL KEY", GetSerialKeyFromServer("ABCD-1234"))
    End Sub

End Class
