''' <summary>
''' Rules of the shared helpers that the jobs rest on: the scanner parsers' number tests, the
''' version check, the up-time text, the listener count, the broadcast lockout file's line count
''' and the spectrum's power-of-two length.
''' </summary>
Public Class HelperRulesTests

    <Fact>
    Public Sub NumbersAreReadAsTheScannerParsersNeed()
        Assert.True(Common_PS_RF.IsNumericStr("484.2875"))
        Assert.False(Common_PS_RF.IsNumericStr("12a"))
        Assert.False(Common_PS_RF.IsNumericStr(String.Empty))
        ' Talk group IDs in hex may end with "h".
        Assert.True(Common_PS_RF.IsNumericHexStr("11Fh"))
        Assert.False(Common_PS_RF.IsNumericHexStr("11G"))
        Assert.False(Common_PS_RF.IsNumericHexStr("h"))
    End Sub

    <Fact>
    Public Sub OnlyAHigherWebVersionIsNewer()
        Assert.True(Legacy.General.NewerVersion("9.0", "9.1"))
        Assert.True(Legacy.General.NewerVersion("9", "9.0.1"))
        Assert.False(Legacy.General.NewerVersion("9.0", "9.0"))
        Assert.False(Legacy.General.NewerVersion("9.1", "9.0"))
        Assert.False(Legacy.General.NewerVersion("9.3", "9.2.15"))
        Assert.True(Legacy.General.NewerVersion("9.1", "9.1Build2"))
    End Sub

    <Fact>
    Public Sub UpTimeShowsDaysOnlyFromTheFirstDay()
        Assert.Equal("00:05:00", Common_PS_RF.FormatDuration(Now.AddMinutes(-5).AddMilliseconds(-100)))
        Assert.Equal("1:02:03:04", Common_PS_RF.FormatDuration(Now.Subtract(New TimeSpan(1, 2, 3, 4, 100))))
    End Sub

    <Fact>
    Public Sub ListenerCountIsTakenFromTheServersJson()
        Assert.Equal("5", Common_PS_RF.ParseJSONListenersCount("{""id"":1,""listeners"":5}"))
        Assert.Equal("0", Common_PS_RF.ParseJSONListenersCount("{""id"":1}"))
    End Sub

    <Fact>
    Public Sub LineBreaksAreCountedWhole()
        Assert.Equal(2, Common_PS_RF.CountChar("a" & vbCrLf & "b" & vbCrLf, vbCrLf))
    End Sub

    <Fact>
    Public Sub SpectrumBlocksArePaddedToThePowerOfTwoAbove()
        Assert.False(Common_PS_RF.IsPowerOfTwo(300))
        Assert.Equal(512, 1 << Common_PS_RF.Log2(300))
        Assert.True(Common_PS_RF.IsPowerOfTwo(256))
        Assert.False(Common_PS_RF.IsPowerOfTwo(1))
    End Sub

End Class
