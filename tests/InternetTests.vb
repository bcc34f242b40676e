Module InternetTests

    Private Const Settings As String = "HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings"
    Private Const Agent As String = "HKLM\Software\Microsoft\Windows\CurrentVersion\Internet Settings\5.0\User Agent"

    Public Sub InternetScreenWritesEachSettingAndShowsIt()
        Dim stock As String = Valor(Agent, "Default")
        Dim m As Main = StartMain()
        Open(Of Internet)(m.MenuItem3, Sub(f)
                                            Expect(Not f.CheckBox1.Enabled And Not f.CheckBox5.Enabled, "the card options disabled without a card")
                                            Click(f.CheckBox2)
                                            Click(f.CheckBox3)
                                            Click(f.CheckBox4)
                                            Click(f.CheckBox6)
                                        End Sub)
        Same(0, Valor(Settings, "DisableCachingOfSSLPages"), "SSL caching")
        Same(8, Valor(Settings, "MaxConnectionsPerServer"), "connections per server")
        Same(1, Valor("HKLM\Software\Microsoft\Inbox", "ForceOffSSL"), "ForceOffSSL")
        Same(stock & ";Blazer/4.0", Valor(Agent, "Default"), "user agent")
        Same(stock, Valor("HKCU\Software\Tweaks2K2 .NET SP", "Blazer"), "saved user agent")
        Open(Of Internet)(m.MenuItem3, Sub(f)
                                            Expect(f.CheckBox2.Checked And f.CheckBox3.Checked And f.CheckBox4.Checked And f.CheckBox6.Checked, "all on when opened again")
                                            Click(f.CheckBox2)
                                            Click(f.CheckBox3)
                                            Click(f.CheckBox4)
                                            Click(f.CheckBox6)
                                        End Sub)
        Same(1, Valor(Settings, "DisableCachingOfSSLPages"), "SSL caching off")
        Same(4, Valor(Settings, "MaxConnectionsPerServer"), "connections per server off")
        Same(0, Valor("HKLM\Software\Microsoft\Inbox", "ForceOffSSL"), "ForceOffSSL off")
        Same(stock, Valor(Agent, "Default"), "user agent restored")
    End Sub

    Public Sub InboxToCardAsksFirst()
        Dim m As Main = StartMain()
        Open(Of Internet)(m.MenuItem3, Sub(f)
                                            Answers.Enqueue(DialogResult.No)
                                            Click(f.CheckBox5)
                                            Expect(Not f.CheckBox5.Checked, "the box turned back off")
                                            Expect(Valor("HKCU\Software\Microsoft\MAPI", "PropertyPath") Is Nothing, "nothing written on No")
                                            Answers.Enqueue(DialogResult.Yes)
                                            Click(f.CheckBox5)
                                        End Sub)
        Expect(Messages(1).StartsWith("This trick could cause corruption"), "the warning")
        Expect(CStr(Valor("HKCU\Software\Microsoft\MAPI", "PropertyPath")).EndsWith("Card\Mail"), "the mail moved on Yes")
    End Sub

End Module
