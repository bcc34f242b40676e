''' <summary>
''' Drives the System screen's nine check boxes and its name box. Each test then reads the registry
''' to see what a setting wrote when turned on, and what it removed or wrote back when turned off.
''' Reopening the screen checks that it shows the stored state. Each test runs on a fresh copy of
''' the phone's registry, so values deleted before StartMain affect only that test.
''' </summary>
Module SystemTests

    Public Sub SystemScreenWritesEachSettingAndShowsIt()
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f)
                                           ' All nine boxes must start off on the copied registry,
                                           ' because the later checks assume they begin from
                                           ' there.
                                           Expect(Not (f.CheckBox1.Checked Or f.CheckBox2.Checked Or f.CheckBox3.Checked Or f.CheckBox4.Checked Or f.CheckBox5.Checked Or f.CheckBox6.Checked Or f.CheckBox7.Checked Or f.CheckBox8.Checked Or f.CheckBox9.Checked), "all off on the stock phone")
                                           For Each box As CheckBox In New CheckBox() {f.CheckBox1, f.CheckBox2, f.CheckBox3, f.CheckBox4, f.CheckBox5, f.CheckBox6, f.CheckBox7, f.CheckBox8}
                                               Click(box)
                                           Next
                                           ' Turning CheckBox9 on applies the name typed in tID:
                                           ' "My Phone " comes back as "My_Phone", with the
                                           ' trailing space dropped and the inner space replaced.
                                           f.tID.Text = "My Phone "
                                           Click(f.CheckBox9)
                                           Same("My_Phone", f.tID.Text, "the name shown")
                                       End Sub)
        Same(1, Valor("HKLM\ControlPanel\MainLCD", "ClearType"), "ClearType")
        Same(1, Valor("HKLM\System\GDI\ClearType", "ClearType"), "GDI ClearType")
        Same("", Valor("HKCU\ControlPanel\Sounds\CallDrop", "Script"), "CallDrop script")
        Same(1, Valor("HKLM\System\GWE\Menu", "AniType"), "AniType")
        Same(32768, Valor("HKLM\SYSTEM\GDI\GLYPHCACHE", "limit"), "glyph cache")
        Same("apr", Valor("HKCU\ControlPanel\Sounds\RingTone0", "Script"), "ringtone script")
        Expect(Valor("HKCU\ControlPanel\Sounds\Clock", "Script") IsNot Nothing, "alarm script")
        Same("av0w0v0w0v0p", Valor("HKCU\ControlPanel\Sounds\MenuPopup", "Script"), "menu script")
        Same(200, Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout"), "carrier timeout")
        Same(200, Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout"), "shutdown timeout")
        Same("My_Phone", Valor("HKLM\Ident", "Name"), "SP ID")
        ' Reopening the screen must show every box checked from the stored values, and the name
        ' box locked.
        Open(Of fSystem)(m.MenuItem4, Sub(f)
                                           Expect(f.CheckBox1.Checked And f.CheckBox2.Checked And f.CheckBox3.Checked And f.CheckBox4.Checked And f.CheckBox5.Checked And f.CheckBox6.Checked And f.CheckBox7.Checked And f.CheckBox8.Checked And f.CheckBox9.Checked, "all on when opened again")
                                           Expect(Not f.tID.Enabled, "the name locked")
                                       End Sub)
    End Sub

    Public Sub TurningSettingsOffRemovesOrRestoresTheirValues()
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f)
                                           ' Each box is clicked twice, on and then off. The
                                           ' checks after the screen closes therefore see what
                                           ' turning a setting off does to a value that was just
                                           ' written.
                                           For Each box As CheckBox In New CheckBox() {f.CheckBox1, f.CheckBox2, f.CheckBox3, f.CheckBox4, f.CheckBox5, f.CheckBox6, f.CheckBox7, f.CheckBox8}
                                               Click(box)
                                               Click(box)
                                           Next
                                           f.tID.Text = "Mine"
                                           ' Turning CheckBox9 off puts "SmartPhone" back in the
                                           ' name box and in HKLM\Ident, whatever name had been
                                           ' applied.
                                           Click(f.CheckBox9)
                                           Click(f.CheckBox9)
                                           Same("SmartPhone", f.tID.Text, "the name shown")
                                       End Sub)
        Expect(Valor("HKLM\ControlPanel\MainLCD", "ClearType") Is Nothing And Valor("HKLM\System\GDI\ClearType", "ClearType") Is Nothing, "ClearType removed")
        Expect(Valor("HKCU\ControlPanel\Sounds\CallDrop", "Script") Is Nothing, "CallDrop script removed")
        ' Some settings lose their values when turned off, while others get a fixed value written
        ' back; the values checked from here on are of the second kind.
        Same(0, Valor("HKLM\System\GWE\Menu", "AniType"), "AniType")
        Same(8192, Valor("HKLM\SYSTEM\GDI\GLYPHCACHE", "limit"), "glyph cache")
        Same("apw3r", Valor("HKCU\ControlPanel\Sounds\RingTone0", "Script"), "ringtone script")
        Expect(Valor("HKCU\ControlPanel\Sounds\Clock", "Script") Is Nothing, "alarm script removed")
        Expect(Valor("HKCU\ControlPanel\Sounds\MenuPopup", "Script") Is Nothing, "menu script removed")
        Same(3000, Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout"), "carrier timeout restored")
        Same(3000, Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout"), "shutdown timeout restored")
        Same("SmartPhone", Valor("HKLM\Ident", "Name"), "SP ID")
    End Sub

    Public Sub FastShutdownOffRemovesTheTimeoutsOfAPhoneThatHadNone()
        ' Both timeouts are deleted before the program starts, so when CheckBox8 is turned off the
        ' phone has no earlier values to restore.
        Dim splash As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Splash Screen", True)
        splash.DeleteValue("MSShutdownTimeout")
        splash.DeleteValue("CarrierShutdownTimeout")
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f)
                                           Click(f.CheckBox8)
                                           ' This is read while the screen is still open, so
                                           ' turning CheckBox8 on must write the timeout at once,
                                           ' not when the screen closes.
                                           Same(200, Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout"), "shutdown timeout")
                                           Click(f.CheckBox8)
                                       End Sub)
        Expect(Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout") Is Nothing, "shutdown timeout removed")
        Expect(Valor("HKLM\SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout") Is Nothing, "carrier timeout removed")
    End Sub

    Public Sub SpIdRefusesTheDefaultName()
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f)
                                           ' The trailing space makes the text differ from
                                           ' "SmartPhone" as typed, yet it is still refused, so
                                           ' the name is compared after trimming.
                                           f.tID.Text = "SmartPhone "
                                           Click(f.CheckBox9)
                                           Expect(Not f.CheckBox9.Checked, "the box turned back off")
                                       End Sub)
        ' Messages(1) is read here, so at least one message box must come before the refusal.
        Expect(Messages(1).StartsWith("SmartPhone is the default ID/Name"), "the refusal")
        Same("SmartPhone", Valor("HKLM\Ident", "Name"), "SP ID")
    End Sub

    Public Sub StartMenuNeedsTheOrderValue()
        ' Order is removed before the main window starts. The System screen then disables only the
        ' Start Menu item, and the HOME shortcuts item stays usable.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Shell\StartMenu", True).DeleteValue("Order")
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(f)
                                           Expect(Not f.MenuItem5.Enabled, "Start Menu disabled")
                                           Expect(f.MenuItem7.Enabled, "HOME ShortCuts enabled")
                                       End Sub)
    End Sub

End Module
