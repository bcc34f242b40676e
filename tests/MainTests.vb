Module MainTests

    Public Sub FirstStartShowsTheTrialAndSetsUpTheProgramsKey()
        Dim m As Main = StartMain()
        Same(1, Messages.Count, "messages on the first start")
        Expect(Messages(0).StartsWith("This tool will run only 3 times"), "the trial message")
        Same("1", CStr(Valor("HKCU\Software\Microsoft", "TCom")).Substring(3, 1), "the trial's run count")
        Same("", Valor("HKCU\Software\Tweaks2K2 .NET SP", "RegKey"), "RegKey")
        Same("\Storage\Windows\", CType(Valor("HKCU\Software\Tweaks2K2 .NET SP", "SysPath"), String())(0), "SysPath")
        Same(0, Valor("HKCU\Software\Tweaks2K2 .NET SP", "NoSplashTime"), "NoSplashTime")
        Same(3000, Valor("HKCU\Software\Tweaks2K2 .NET SP", "MSShutdownTimeout"), "saved MSShutdownTimeout")
        Same(3000, Valor("HKCU\Software\Tweaks2K2 .NET SP", "CarrierShutdownTimeout"), "saved CarrierShutdownTimeout")
        Expect(m.MenuItem4.Enabled And m.MenuItem3.Enabled And m.MenuItem9.Enabled, "System, Internet and Security enabled")
    End Sub

    Public Sub StartWithoutOwnerNameAsksForItAndEnds()
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\Owner", True).DeleteValue("Name")
        Dim m As New Main()
        Try
            m.Show()
        Catch ex As NullReferenceException
            ' Mono goes on to set the menu of the window that Application.Exit has closed.
        End Try
        Same("No key found", Messages(0), "GetOwner's warning")
        Expect(Messages(1).StartsWith("Please go to Start\Settings\Owner Information"), "the owner name request")
        Expect(Not m.Visible, "the program ended")
    End Sub

    Public Sub FourthStartDisablesThePaidScreens()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft").SetValue("TCom", "2003200")
        Dim m As Main = StartMain()
        Same(0, Messages.Count, "messages")
        Expect(Not m.MenuItem4.Enabled And Not m.MenuItem3.Enabled And Not m.MenuItem9.Enabled, "System, Internet and Security disabled")
        Expect(m.MenuItem7.Enabled And m.MenuItem8.Enabled And m.MenuItem6.Enabled And m.MenuItem1.Enabled, "System Info, Help, About and Exit enabled")
    End Sub

    Public Sub TrialCountsThreeRunsAndWarnsOnTheLast()
        Expect(ChequeaTPrueba(), "first run")
        Expect(Messages(0).StartsWith("This tool will run only 3 times"), "the trial message")
        Expect(ChequeaTPrueba(), "second run")
        Same(1, Messages.Count, "messages after the second run")
        Expect(ChequeaTPrueba(), "third run")
        Expect(Messages(1).StartsWith("Please undo any undesired trick"), "the last run's warning")
        Expect(Not ChequeaTPrueba(), "fourth run refused")
        Expect(Not ChequeaTPrueba(), "fifth run refused")
        Same("4", CStr(Valor("HKCU\Software\Microsoft", "TCom")).Substring(3, 1), "the count stays at 4")
    End Sub

    Public Sub StartKeepsTheSavedCopiesAndMarksAPhoneWithoutTimeouts()
        Dim splash As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Splash Screen", True)
        splash.DeleteValue("MSShutdownTimeout")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Tweaks2K2 .NET SP").SetValue("SysPath", New String() {"\Saved\"})
        StartMain()
        Same(1, Valor("HKCU\Software\Tweaks2K2 .NET SP", "NoSplashTime"), "NoSplashTime")
        Expect(Valor("HKCU\Software\Tweaks2K2 .NET SP", "CarrierShutdownTimeout") Is Nothing, "no timeouts copied")
        Same("\Saved\", CType(Valor("HKCU\Software\Tweaks2K2 .NET SP", "SysPath"), String())(0), "SysPath kept")
    End Sub

    Public Sub ExitAfterAChangeShowsTheRebootHint()
        Dim m As Main = StartMain()
        Open(Of Internet)(m.MenuItem3, Sub(f) Click(f.CheckBox3))
        m.MenuItem1.PerformClick()
        Expect(Messages(1).StartsWith("Registry has been changed. Please Turn OFF your SmartPhone"), "the reboot hint")
        Expect(Not m.Visible, "the program ended")
    End Sub

End Module
