' Shows six checkboxes and a drive list that read and write registry values for the browser cache,
' SSL page caching, connections per server, mail storage and the user agent, all through the
' Registry class. On load, CheckStatus lists the storage cards, decides whether a card counts as
' present, and then sets each box from the current registry values. It also copies the original
' user agent into the program's own key the first time the form opens. Each Click handler writes
' its own values and uses OSType to choose the keys or paths. ComboBox1 chooses the cache drive
' that CheckBox1 writes.
Imports RtScr.Microsoft.Win32

''' <summary>
''' Settings form for the browser and mail options. Checkboxes 1 to 6 write the registry only from
''' their Click handlers, so the Checked assignments made while loading in CheckStatus write
''' nothing. Each handler sets RegChd after its write.
''' </summary>
Public Class Internet

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Closes only this form; each registry change has already been written by its own Click
    ''' handler.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'Hay que cerrar la forma activa.
        Me.Close()
    End Sub


    Private Sub Internet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ancho As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim alto As Integer = Screen.PrimaryScreen.Bounds.Height
        ' The DPI adjustment runs only when the screen is taller than it is wide, that is, in
        ' portrait orientation.
        If ancho < alto Then HiRes.AjustaADPI(Me)
        CheckStatus()

    End Sub
    ''' <summary>
    ''' Fills ComboBox1 and sets every checkbox from the registry, so it must run once after
    ''' InitializeComponent. A second call would add the drive names to the list again.
    ''' </summary>
    Private Sub CheckStatus()
        Dim CardNames() As String = GetStorageCardNames()
        Dim strIECache As String
        Dim bndNoHardWareCard As Boolean = False
        ' One name or fewer counts as no card. For example, {"Storage"} sets the flag and leaves
        ' only "Windows" in the list. {"Storage","SD Card"} has two names, so the flag stays
        ' clear.
        If CardNames.Length <= 1 Then bndNoHardWareCard = True
        For ncont As Integer = 0 To CardNames.Length - 1
            ' The "Storage" folder is left out of the list in any letter case. Every other name
            ' becomes a possible cache drive.
            If CardNames(ncont).ToUpper <> "STORAGE" Then
                ComboBox1.Items.Add(CardNames(ncont))
            End If
            ' A name of exactly "Storage Card" clears the flag even when it is the only name.
            ' {"Storage Card"} first sets the flag because its length is 1, and the loop then
            ' clears it.
            If CardNames(ncont).ToUpper = "STORAGE CARD" Then
                bndNoHardWareCard = False
            End If
        Next
        ComboBox1.Items.Add("Windows")
        ' With no card, the cache cannot move, so CheckBox1 is greyed out and the value-reading
        ' block below is skipped.
        If bndNoHardWareCard = True Then
            ComboBox1.Text = "Windows"
            CheckBox1.Checked = False
            CheckBox1.Enabled = False
        End If
        If CheckBox1.Enabled Then
            '--------------------------------Cache Pocket IE-----------------------------------------------------
            If InStr(OSType, "2003") <> 0 Or InStr(OSType, "5") <> 0 Then
                strIECache = Registry.GetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Cache")
            Else
                strIECache = Registry.GetString(Registry.RootKey.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Internet Settings\Cache\Content", "CachePath")
            End If
            ' Matching "indow" without its first letter finds both "Windows" and "windows",
            ' because InStr compares case-sensitively by default.
            If InStr(strIECache, "indow") <> 0 Then
                ComboBox1.Text = "Windows"
                CheckBox1.Checked = False
            Else
                ' The drive list shows whatever GetDriveName returns for the stored cache path.
                ComboBox1.Text = GetDriveName(strIECache)
                CheckBox1.Checked = True
            End If
            '-------------------------------- Fin de Cache Pocket IE----------------------------------------------
        End If
        '-------------------------------------------------SSLC-------------------------------------------------
        Dim intSslCa As Integer = Registry.GetInt(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "DisableCachingOfSSLPages")
        ' The registry value disables caching, so the box reads the other way round: 0 means SSL
        ' pages are cached and the box is ticked.
        If intSslCa = 0 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If
        '-------------------------------------------------Fin de SSLC-------------------------------------------------
        '--------------------------------------------MaxConPS-------------------------------------------------
        Dim intMaxCon As Integer = Registry.GetInt(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "MaxConnectionsPerServer")
        ' Only exactly 8 ticks the box. Any other value, such as 4 or 6, shows it unticked until a
        ' click writes 8 or 4.
        If intMaxCon = 8 Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If
        '-------------------------------------------- Fin de MaxConPS-------------------------------------------------
        '-------------------------------------------- ForceOffSSL-------------------------------------------
        Try
            ' Any exception from reading this machine-wide value is treated the same as "off".
            If Registry.GetInt(Registry.RootKey.LocalMachine, "Software\Microsoft\Inbox", "ForceOffSSL") = 1 Then
                CheckBox4.Checked = True
            Else
                CheckBox4.Checked = False
            End If
        Catch ex As Exception
            CheckBox4.Checked = False
        End Try
        '--------------------------------------------Fin ForceOffSSL-------------------------------------------
        '--------------------------------------------Storage Card-------------------------------------------
        If bndNoHardWareCard = True Then
            CheckBox5.Checked = False
            CheckBox5.Enabled = False
        Else
            Try
                ' The mail path is compared in upper case against "CARD\". For example, "\Storage
                ' Card\Mail" becomes "\STORAGE CARD\MAIL", which contains "CARD\", so the box is
                ' ticked. A missing value lands in the Catch and leaves the box unticked.
                If InStr(Registry.GetString(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "PropertyPath").ToUpper, "card\".ToUpper) <> 0 Then
                    CheckBox5.Checked = True
                Else
                    CheckBox5.Checked = False
                End If
            Catch ex As Exception
                CheckBox5.Checked = False
            End Try
            '--------------------------------------------Fin de Storage Card-------------------------------------------
        End If
        ' CheckBox6 can be used only when the machine has a Default user agent; otherwise it stays
        ' disabled and unticked.
        If Registry.ExisteValor(Registry.RootKey.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Internet Settings\5.0\User Agent", "Default") Then
            Dim strUserAgent As String = Registry.GetString(Registry.RootKey.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Internet Settings\5.0\User Agent", "Default")
            ' The first agent seen is saved under the "Blazer" value and never overwritten
            ' afterwards. CheckBox6_Click builds both of its states from this copy.
            If Not Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "Blazer") Then Registry.SetString(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "Blazer", strUserAgent)
            ' CompareMethod.Text makes the search ignore case, so "blazer" also ticks the box.
            If InStr(strUserAgent, "Blazer", CompareMethod.Text) <> 0 Then
                CheckBox6.Checked = True
            Else
                CheckBox6.Checked = False
            End If
        Else
            CheckBox6.Enabled = False
            CheckBox6.Checked = False
        End If
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Choosing another drive clears CheckBox1 without writing, so the new drive is applied
        ' only when the user ticks the box again.
        CheckBox1.Checked = False
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
    End Sub

    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        '--------------------------------Cache Pocket IE-----------------------------------------------------
        Dim strRutaCach As String
        Dim strRutaCook As String
        Dim strRutaHisto As String
        ' When ticked, the three folders are built from the chosen drive. For example, "Storage
        ' Card" gives "\Storage Card\Temporary Internet Files\", "\Storage Card\Cookies" and
        ' "\Storage Card\History".
        If CheckBox1.Checked Then
            If InStr(OSType, "2003") <> 0 Or InStr(OSType, "5") <> 0 Then
                strRutaCach = "\" & ComboBox1.Text & "\Temporary Internet Files\"
                strRutaCook = "\" & ComboBox1.Text & "\Cookies"
                strRutaHisto = "\" & ComboBox1.Text & "\History"
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Cache", strRutaCach)
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Cookies", strRutaCook)
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "History", strRutaHisto)
            End If
        Else
            ' When unticked, the folders go back to the guest profile under
            ' \Storage\Windows\Profiles\guest, and the list shows "Windows" again. On OS types
            ' without "2003" or "5", neither branch writes anything, but RegChd is still set.
            If InStr(OSType, "2003") <> 0 Or InStr(OSType, "5") <> 0 Then
                Dim strRuta2 As String = "\Storage\Windows\Profiles\guest"
                strRutaCach = strRuta2 & "\Temporary Internet Files\"
                strRutaCook = strRuta2 & "\Cookies"
                strRutaHisto = strRuta2 & "\History"
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Cache", strRutaCach)
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Cookies", strRutaCook)
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "History", strRutaHisto)
            End If
            ComboBox1.Text = "Windows"
        End If
        RegChd = True
        '-------------------------------- Fin de Cache Pocket IE----------------------------------------------
    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckStateChanged

    End Sub

    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        '-------------------------------------------------SSLC-------------------------------------------------

        If CheckBox2.Checked = False Then
            Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "DisableCachingOfSSLPages", 1)
        Else
            Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "DisableCachingOfSSLPages", 0)
        End If
        RegChd = True
        '-------------------------------------------------Fin de SSLC-------------------------------------------------

    End Sub

    Private Sub CheckBox3_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckStateChanged

    End Sub

    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        '--------------------------------------------MaxConPS-------------------------------------------------
        If CheckBox3.Checked Then
            ' Ticked writes 8 connections per server and unticked writes 4. Only the 8 is
            ' recognised as ticked on the next load.
            Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "MaxConnectionsPerServer", 8)
        Else
            Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\Internet Settings", "MaxConnectionsPerServer", 4)
        End If
        RegChd = True
        '-------------------------------------------- Fin de MaxConPS-------------------------------------------------

    End Sub

    Private Sub CheckBox4_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckStateChanged

    End Sub

    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        '-------------------------------------------- ForceOffSSL-------------------------------------------
        If CheckBox4.Checked = True Then
            ' This value lives under LocalMachine, unlike the browser settings above, which are
            ' under CurrentUser.
            Registry.SetInt(Registry.RootKey.LocalMachine, "Software\Microsoft\Inbox", "ForceOffSSL", 1)
        Else
            Registry.SetInt(Registry.RootKey.LocalMachine, "Software\Microsoft\Inbox", "ForceOffSSL", 0)
        End If
        RegChd = True
        '--------------------------------------------Fin ForceOffSSL-------------------------------------------
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Opens tweaks2k2.htm from the application folder in \windows\iexplore.exe, at its
        ' Internetoptions anchor.
        Execute("\windows\iexplore.exe", AppPath() & "\tweaks2k2.htm#Internetoptions")
    End Sub

    Private Sub CheckBox5_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckStateChanged
    End Sub

    Private Sub CheckBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.Click
        '--------------------------------------------Storage Card-------------------------------------------
        If CheckBox5.Checked Then
            ' The warning defaults to No. Answering No unticks the box and returns before any
            ' registry write, so RegChd stays unchanged.
            If MessageBox.Show("This trick could cause corruption in the FAT of your Storage Card and lost of information! This corruption could happen after several weeks of use." & vbCr & "Do you want to continue?", "Stop!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                CheckBox5.Checked = False
                Exit Sub
            End If
            ' The mail and attachment paths depend on whether OSType contains "5". Both written
            ' forms include "Card\Mail", which CheckStatus detects as "CARD\".
            If InStr(General.OSType, "5") <> 0 Then
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "PropertyPath", "\Storage Card\Mail")
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "AttachPath", "\Storage Card\Mail\Attachments")
            Else
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "PropertyPath", " Card\Mail")
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "AttachPath", " Card\Mail\Attachments")
            End If
        Else
            ' Unticking deletes both values instead of writing default paths.
            Registry.DeleteValue(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "PropertyPath")
            Registry.DeleteValue(Registry.RootKey.CurrentUser, "Software\Microsoft\MAPI", "AttachPath")
        End If
        RegChd = True
        '--------------------------------------------Fin de Storage Card-------------------------------------------
    End Sub

    ''' <summary>
    ''' Like the other boxes, this handler runs on Click, so the Checked value that CheckStatus sets
    ''' while the form loads writes nothing.
    ''' </summary>
    Private Sub CheckBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.Click
        ' Reads the copy that CheckStatus saved. The box is enabled only when that copy was
        ' written, so the value exists here.
        Dim strTweaksUserAgent As String = Registry.GetString(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "Blazer")
        If CheckBox6.Checked Then
            ' The Blazer token is always appended to the saved copy, never to the current value,
            ' so repeated toggling never stacks the token. Unticking restores the saved copy
            ' exactly.
            Registry.SetString(Registry.RootKey.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Internet Settings\5.0\User Agent", "Default", strTweaksUserAgent & ";Blazer/4.0")
        Else
            Registry.SetString(Registry.RootKey.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Internet Settings\5.0\User Agent", "Default", strTweaksUserAgent)
        End If
        RegChd = True
    End Sub
End Class
