Imports System.IO

Module HelpTests

    Public Sub HelpOpensThePageBesideTheProgramAtEachScreensSection()
        Same(Path.GetDirectoryName(GetType(Main).Assembly.Location), AppPath(), "AppPath")
        Dim pagina As String = File.ReadAllText(AppPath() & "/tweaks2k2.htm")
        Expect(pagina.Contains("name=""system""") And pagina.Contains("name=""Internetoptions"""), "the page's sections")
        Dim m As Main = StartMain()
        m.MenuItem8.PerformClick()
        Open(Of Internet)(m.MenuItem3, Sub(f) f.MenuItem3.PerformClick())
        Open(Of fSystem)(m.MenuItem4, Sub(s)
                                           s.MenuItem3.PerformClick()
                                           Open(Of fsystem2)(s.MenuItem8, Sub(f) f.MenuItem3.PerformClick())
                                       End Sub)
        Dim browser As String = "CreateProcess" & vbTab & "\windows\iexplore.exe" & vbTab & AppPath() & "\tweaks2k2.htm"
        Same(browser, Recorded()(0), "Main's help")
        Same(browser & "#Internetoptions", Recorded()(1), "Internet's help")
        Same(browser & "#system", Recorded()(2), "System's help")
        Same(browser & "#system", Recorded()(3), "More Hacks' help")
    End Sub

End Module
