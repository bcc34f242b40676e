Public Class FAbout

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    Private Sub FAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            AjustaADPI(Me)
        End If
        ' The version is the one the program was built with.
        Label2.Text = "Version " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Sub

End Class
