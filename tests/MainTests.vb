Module MainTests

    Public Sub FirstStartShowsTheTrialAndSetsUpTheProgramsKey()
        Dim m As Main = StartMain()
        Same(1, Messages.Count, "messages on the first start")
        Expect(Messages(0).StartsWith("This tool will run only 3 times"), "the trial message")
        Same("1", CStr(Valor("HKCU\Software\Microsoft", "TCom")).Substring(3, 1), "the trial's run count")
        Same("\Storage\Windows\", CType(Valor("HKCU\Software\Tweaks2K2 .NET SP", "SysPath"), String())(0), "SysPath")
        Same(0, Valor("HKCU\Software\Tweaks2K2 .NET SP", "NoSplashTime"), "NoSplashTime")
        Same(3000, Valor("HKCU\Software\Tweaks2K2 .NET SP", "MSShutdownTimeout"), "saved MSShutdownTimeout")
        Expect(m.MenuItem4.Enabled And m.MenuItem3.Enabled And m.MenuItem9.Enabled, "System, Internet and Security enabled")
    End Sub

End Module
