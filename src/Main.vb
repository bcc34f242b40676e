Imports System.IO

Public Class Main

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim txt As String
        Dim Fi As New Internet
        txt = "Tweaks2K2 .NET"
        ' The main form's title is cleared while a dialog is open, so only the dialog carries it.
        Me.Text = ""
        Fi.Text = txt
        Fi.ShowDialog()
        Fi.Dispose()
        Fi = Nothing
        Me.Text = txt
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If RegChd = True Then
            MsgBox("Registry has been changed. Please Turn OFF your SmartPhone and Turn it On again to apply these changes.")
        End If
        Application.Exit()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim txt As String
        Dim Fi As New fSystem
        txt = "Tweaks2K2 .NET"
        Me.Text = ""
        Fi.Text = txt
        Fi.ShowDialog()
        Fi.Dispose()
        Fi = Nothing
        Me.Text = txt
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim txt As String
        Dim Fi As New FAbout
        txt = "Tweaks2K2 .NET"
        Me.Text = ""
        Fi.Text = txt
        Fi.ShowDialog()
        Fi.Dispose()
        Fi = Nothing
        Me.Text = txt
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim paths As String()
        Dim timeout As Integer

        ' Application.Exit does not end this method, so it returns right after.
        If (File.Exists("\Windows\notes.exe") = True) Then
            MsgBox("Sorry, but this program is for SmartPhone. Your device is a Pocket PC Phone Edition")
            Application.Exit()
            Exit Sub
        End If

        Dim w As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim h As Integer = Screen.PrimaryScreen.Bounds.Height

        If w < h Then
            'esta en vertical
            HiRes.AjustaADPI(Me)
        Else
            'esta en horizontal

            PictureBox1.Location = New Point(CInt(w / 2 - 88), 0)
            ' The controls are 176 wide, so w / 2 - 88 centres them; for w = 320 the left edge is
            ' 72.
            Label1.Location = New Point(CInt(w / 2 - 88), 48)
            Label2.Location = New Point(CInt(w / 2 - 88), 148)
            Label3.Location = New Point(CInt(w / 2 - 88), 104)
        End If

        If (Registry.ExisteClave(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP") = False) Then
            Registry.SetString(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "RegKey", "")
        End If
        ' SysPath is copied from the machine key only once; later starts keep the stored copy.
        If (Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "SysPath") = False) Then
            paths = Registry.GetStringMulti(Registry.RootKey.LocalMachine, "Loader", "SystemPath")
            Registry.SetStringMulti(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "SysPath", paths)
        End If

        ' NoSplashTime is 1 when the machine key has no MSShutdownTimeout, otherwise 0.
        If (Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "NoSplashTime") = False) Then
            If (Registry.ExisteValor(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout") = False) Then
                Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "NoSplashTime", 1)
            Else : Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "NoSplashTime", 0)
            End If
        End If
        ' Both timeouts are copied only once, and only when the machine key has MSShutdownTimeout.
        If (Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "MSShutdownTimeout") = False And Registry.ExisteValor(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout") = True) Then
            timeout = Registry.GetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout")
            Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "CarrierShutdownTimeout", timeout)
            timeout = Registry.GetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout")
            Registry.SetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "MSShutdownTimeout", timeout)
        End If

        ' Load checks the key and trial only while veces is 0, and sets it to 1 right after.
        If veces = 0 Then
            If RxPxNx() <> Registry.GetString(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "RegKey") Then
                If General.ChequeaTPrueba() <> True Then
                    Quita()
                End If
            End If
        End If

        veces = 1

    End Sub

    ''' <summary>
    ''' Only the System, Internet and Security items are disabled; System Info, Help, About and Exit
    ''' stay usable.
    ''' </summary>
    Private Function Quita()
        MenuItem3.Enabled = False
        MenuItem4.Enabled = False
        MenuItem9.Enabled = False
    End Function

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim txt As String
        Dim Fi As New fInfo
        txt = "Tweaks2K2 .NET"
        Me.Text = ""
        Fi.Text = txt
        Fi.ShowDialog()
        Fi.Dispose()
        Fi = Nothing
        Me.Text = txt
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        General.Execute("\windows\iexplore.exe", AppPath() & "\tweaks2k2.htm")

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim txt As String
        Dim Fi As New unlock
        txt = "Tweaks2K2 .NET"
        Me.Text = ""
        Fi.Text = txt
        Fi.ShowDialog()
        Fi.Dispose()
        Fi = Nothing
        Me.Text = txt
    End Sub

    Private Sub Main_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Dim TC As String
        Dim cr As Integer
        Try
            ' GotFocus fires again each time a dialog closes, so this check repeats after Load.
            If RxPxNx() <> Registry.GetString(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "RegKey") Then

                TC = Registry.GetString(Registry.RootKey.CurrentUser, "Software\Microsoft", "TCom")
                ' The fourth character of TCom is read as a digit and incremented; for "abc3" cr
                ' is 4, so the menus are disabled. A missing value, a shorter string or a
                ' non-digit raises an exception, which is swallowed and leaves the menus as they
                ' were.
                cr = Int(TC.Substring(3, 1)) + 1
                If cr > 3 Then
                    Quita()
                End If
            End If
        Catch exc As Exception
        End Try
    End Sub

End Class
