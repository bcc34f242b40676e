''' <summary>
''' The order of the Start menu's shortcuts, the multi-string Order under
''' HKCU\Software\Microsoft\Shell\StartMenu, kept in aMenu while the screen is open.
''' </summary>
Public Class StartM

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

    End Sub

    Private Sub StartM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            AjustaADPI(Me)
        End If
        aMenu = Registry.GetStringMulti(Registry.RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "Order")
        ComboBox1.Items.AddRange(aMenu)
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Move Up swaps the selected entry with the one above it; the first entry stays where it is.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim i As Integer = ComboBox1.SelectedIndex
        If i > 0 Then
            Dim arriba As String = aMenu(i - 1)
            aMenu(i - 1) = aMenu(i)
            aMenu(i) = arriba
            ComboBox1.Items(i - 1) = aMenu(i - 1)
            ComboBox1.Items(i) = aMenu(i)
            ComboBox1.SelectedIndex = i - 1
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Registry.SetStringMulti(Registry.RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "Order", aMenu)
        RegChd = True
        Me.Close()
    End Sub

End Class
