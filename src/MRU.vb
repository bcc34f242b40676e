''' <summary>
''' The Home screen's recent programs: the multi-string InitialOrder under
''' HKCU\Software\Microsoft\Shell\StartMRU, one shortcut (".lnk", relative to the Start Menu
''' folder) per slot.
''' </summary>
Public Class MRU

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

    End Sub

    Dim slots As String()

    Private Sub MRU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            AjustaADPI(Me)
        End If
        slots = Registry.GetStringMulti(Registry.RootKey.CurrentUser, "Software\Microsoft\Shell\StartMRU", "InitialOrder")
        ComboBox1.Items.AddRange(slots)
        ComboBox1.SelectedIndex = 0
        For Each lnk As String In System.IO.Directory.GetFiles(GetFolderPath(SpecialFolder.StartMenu), "*.lnk")
            ComboBox2.Items.Add(System.IO.Path.GetFileName(lnk))
        Next
    End Sub

    ''' <summary>
    ''' The chosen shortcut goes into the selected slot: quien is the slot, SelFile the file.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        quien = ComboBox1.SelectedIndex
        SelFile = ComboBox2.Text
        If quien >= 0 Then
            slots(quien) = SelFile
            ComboBox1.Items(quien) = SelFile
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Registry.SetStringMulti(Registry.RootKey.CurrentUser, "Software\Microsoft\Shell\StartMRU", "InitialOrder", slots)
        RegChd = True
        Me.Close()
    End Sub

End Class
