Imports System.Runtime.InteropServices

Module ScreensTests

    Public Sub AboutShowsTheBuiltVersion()
        Dim m As Main = StartMain()
        ' The action runs while the About screen is open, and Open closes the screen again
        ' afterwards, so the Done click is checked by the screen no longer being visible.
        Open(Of FAbout)(m.MenuItem6, Sub(f)
                                          Same("Version " & GetType(Main).Assembly.GetName().Version.ToString(), f.Label2.Text, "the version shown")
                                          f.MenuItem1.PerformClick()
                                          Expect(Not f.Visible, "Done closed it")
                                      End Sub)
    End Sub

    Public Sub SystemInfoShowsThePhonesMemoryStorageAndPower()
        ' The expected totals come from the same memory and disk calls, made in the test's own
        ' process before the screen opens. Only the text up to "free " is compared, since the free
        ' amounts may change between reads.
        Dim mem As New MEMORYSTATUS
        Dim libre, total, totallibre As ULong
        GlobalMemoryStatus(mem)
        GetDiskFreeSpaceEx("", libre, total, totallibre)
        Dim m As Main = StartMain()
        Open(Of fInfo)(m.MenuItem7, Sub(f)
                                         ' Bytes become megabytes rounded to two places: 134217728
                                         ' bytes gives 128, and 100000000 gives 95.37.
                                         Expect(f.Label4.Text.StartsWith("RAM: " & Math.Round(mem.dwTotalPhys / 1048576, 2) & " MB, free "), "RAM shown: " & f.Label4.Text)
                                         Expect(f.Label5.Text.StartsWith("Storage: " & Math.Round(total / 1048576, 2) & " MB, free "), "storage shown: " & f.Label5.Text)
                                         Same("Owner: Phone Owner", f.Label3.Text, "owner shown")
                                         Expect(f.Label7.Text.StartsWith("AC: On"), "power shown: " & f.Label7.Text)
                                     End Sub)
    End Sub

    Public Sub ScreenAdjustmentScalesAPictureHeldInNoField()
        Dim f As New Form()
        Dim dibujo As New PictureBox()
        dibujo.Width = 100
        ' No field of the plain Form refers to the picture, so AjustaADPI can reach it only
        ' through the form's Controls.
        f.Controls.Add(dibujo)
        HiRes.AjustaADPI(f)
        Same(136, dibujo.Width, "the picture's width at 96 dpi")
    End Sub

    Public Sub SecurityChangesBothPolicies()
        Const Politicas As String = "HKLM\Security\Policies\Policies"
        Dim m As Main = StartMain()
        Open(Of unlock)(m.MenuItem9, Sub(f)
                                          Expect(Not f.CheckBox1.Checked And Not f.CheckBox2.Checked, "the phone's defaults")
                                          Click(f.CheckBox1)
                                          Click(f.CheckBox2)
                                      End Sub)
        ' These are read after the screen has closed, so the two clicks must have written both
        ' policies by then.
        Same(1, Valor(Politicas, "0000101a"), "unsigned prompt policy")
        Same(1, Valor(Politicas, "00001001"), "RAPI policy")
        ' Opening the screen again checks that the boxes are set from the stored policies rather
        ' than from a default.
        Open(Of unlock)(m.MenuItem9, Sub(f)
                                          Expect(f.CheckBox1.Checked And f.CheckBox2.Checked, "both on when opened again")
                                          Click(f.CheckBox2)
                                      End Sub)
        Same(2, Valor(Politicas, "00001001"), "RAPI policy restricted")
        Expect(RegChd, "RegChd set")
    End Sub

    Public Sub StartMenuMovesAnEntryUp()
        Dim m As Main = StartMain()
        ' The Start Menu screen opens from inside the System screen's action. That action runs
        ' outside the watch timer's tick, so the inner screen is also seen and driven.
        Open(Of fSystem)(m.MenuItem4, Sub(s) Open(Of StartM)(s.MenuItem5, Sub(f)
                                                                                  ' The entry at index 2 is chosen and MenuItem2 is
                                                                                  ' clicked, then MenuItem1. The stored Order then has
                                                                                  ' Calendar second, one place above index 2.
                                                                                  f.ComboBox1.SelectedIndex = 2
                                                                                  f.MenuItem2.PerformClick()
                                                                                  f.MenuItem1.PerformClick()
                                                                              End Sub))
        Same("Internet Explorer|Calendar|Messaging|Contacts|Settings", String.Join("|", CType(Valor("HKCU\Software\Microsoft\Shell\StartMenu", "Order"), String())), "the order stored")
    End Sub

    Public Sub HomeShortcutsPutsAShortcutInASlot()
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(s) Open(Of MRU)(s.MenuItem7, Sub(f)
                                                                               Expect(f.ComboBox2.Items.Contains("Games.lnk"), "the phone's shortcuts listed")
                                                                               ' Slot index 1 gets Games.lnk, so Games.lnk is
                                                                               ' expected as the second of the four names in
                                                                               ' InitialOrder.
                                                                               f.ComboBox1.SelectedIndex = 1
                                                                               f.ComboBox2.SelectedItem = "Games.lnk"
                                                                               f.MenuItem1.PerformClick()
                                                                           End Sub))
        Same("Internet Explorer.lnk|Games.lnk|Calendar.lnk|Contacts.lnk", String.Join("|", CType(Valor("HKCU\Software\Microsoft\Shell\StartMRU", "InitialOrder"), String())), "the slots stored")
    End Sub

End Module
