Imports System.IO

Module MoreHacksTests

    Private Const Codecs As String = "HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\"

    Private Sub OpenMoreHacks(ByVal accion As Action(Of fsystem2))
        Dim m As Main = StartMain()
        Open(Of fSystem)(m.MenuItem4, Sub(s) Open(Of fsystem2)(s.MenuItem8, accion))
    End Sub

    Public Sub MoreHacksWritesEachSettingAndShowsIt()
        File.Delete(AppPath() & "/Provider.txt")
        OpenMoreHacks(Sub(f)
                          Expect(f.ComboBox1.Items.Contains("Cingular") And f.ComboBox1.Items.Count = 9, "the providers listed")
                          Click(f.CheckBox1)
                          Click(f.CheckBox2)
                          f.ComboBox1.Text = "Cingular"
                          f.TextBox1.Text = "My Net"
                          Click(f.CheckBox3)
                          Click(f.CheckBox5)
                          Click(f.CheckBox6)
                      End Sub)
        Expect(File.Exists(AppPath() & "/Provider.txt"), "Provider.txt extracted beside the program")
        Same(1, Valor("HKLM\SOFTWARE\Microsoft\Obex", "IsEnabled"), "OBEX")
        Same(0, Valor("HKLM\Software\ArcSoft\Camera", "Shutter sound"), "shutter sound")
        Same("My Net", Valor("HKLM\SOFTWARE\Microsoft\RIL\OperatorNames", "310410"), "provider name")
        For Each codec As String In New String() {"MP42", "MP43", "MP4S", "WMV1", "WMV2", "WMV3", "WMVA", "WMVP", "WVP2"}
            Same(220, Valor(Codecs & codec, "PreferredWidth"), codec & " width")
            Same(176, Valor(Codecs & codec, "PreferredHeight"), codec & " height")
        Next
        Same(0, Valor("HKCU\Software\Microsoft\Shell\StartMenu", "GridView"), "grid view")
        OpenMoreHacks(Sub(f)
                          Expect(f.CheckBox1.Checked And f.CheckBox2.Checked And f.CheckBox3.Checked And f.CheckBox5.Checked And f.CheckBox6.Checked, "all on when opened again")
                          Same("Cingular", f.ComboBox1.Text, "the provider shown")
                          Same("My Net", f.TextBox1.Text, "the name shown")
                      End Sub)
    End Sub

    Public Sub ProviderNameNeedsANameAndAProviderAndCanBeRemoved()
        OpenMoreHacks(Sub(f)
                          f.ComboBox1.Text = "Cingular"
                          Click(f.CheckBox3)
                          Click(f.CheckBox3)
                          f.TextBox1.Text = "My Net"
                          f.ComboBox1.Text = ""
                          Click(f.CheckBox3)
                      End Sub)
        Same("Please, type a New Name.", Messages(1), "the empty name refused")
        Same("Please, select your current Service Provider.", Messages(2), "no provider refused")
        Same(0, Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\RIL\OperatorNames").ValueCount, "names stored")
        Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\RIL\OperatorNames", True).SetValue("23410", "Home")
        OpenMoreHacks(Sub(f)
                          Same("O2 UK", f.ComboBox1.Text, "the provider shown")
                          Click(f.CheckBox3)
                          Same("", f.TextBox1.Text, "the name cleared")
                          Expect(f.ComboBox1.Enabled And f.TextBox1.Enabled, "the inputs unlocked")
                      End Sub)
        Expect(Valor("HKLM\SOFTWARE\Microsoft\RIL\OperatorNames", "23410") Is Nothing, "the name removed")
    End Sub

    Public Sub FullScreenIsRefusedOnAHighDpiScreen()
        Environment.SetEnvironmentVariable("COREDLL_DPI", "131")
        OpenMoreHacks(Sub(f) Click(f.CheckBox5))
        Same("Sorry, this option does not work properly in your phone.", Messages(1), "the refusal")
        Same(160, Valor(Codecs & "WMV1", "PreferredWidth"), "WMV1 width")
    End Sub

    Public Sub MoveDllsOutOfRamAndBack()
        Dim resco As String = "/Storage/Program Files/Resco/"
        Try
            Directory.CreateDirectory(resco)
            Directory.CreateDirectory("/Storage/Windows")
            Directory.CreateDirectory("/Storage Card/System")
            File.WriteAllBytes(resco & "RZipShell.dll", New Byte(1535) {})
            File.WriteAllBytes("/Storage/Windows/RCrypting.dll", New Byte(511) {})
            OpenMoreHacks(Sub(f)
                              f.MenuItem4.PerformClick()
                              f.CheckBox4.Checked = True
                              f.MenuItem4.PerformClick()
                              Expect(File.Exists("/Storage Card/System/RZipShell.dll") And Not File.Exists(resco & "RZipShell.dll"), "RZipShell.dll on the card")
                              Expect(File.Exists("/Storage Card/System/RCrypting.dll"), "RCrypting.dll on the card")
                              f.MenuItem5.PerformClick()
                          End Sub)
            Expect(Messages(1).StartsWith("Please, apply first the registry hack"), "refused without the card in the system path")
            Same("2 KBs has been moved to your Storage Card.", Messages(2), "moved out")
            Same("2 KBs has been moved to your RAM.", Messages(4), "moved back")
            Expect(File.Exists(resco & "RZipShell.dll") And File.Exists(resco & "RCrypting.dll"), "both back under Program Files")
            Expect(Not File.Exists("/Storage Card/System/RZipShell.dll"), "the card emptied")
        Finally
            Directory.Delete("/Storage", True)
            Directory.Delete("/Storage Card", True)
        End Try
    End Sub

End Module
