''' <summary>
''' The phone's security policies under HKLM\Security\Policies\Policies, which operators lock:
''' "0000101a" (Unsigned Prompt Policy, 4122: 1 runs unsigned files without a prompt, 0 prompts)
''' and "00001001" (RAPI Policy, 4097: 1 is full access, 2 restricted).
''' </summary>
Public Class unlock

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' This applies provisioning documents when a direct registry write did not take effect.
    ''' </summary>
    Dim vxml As New DeviceConfigLib.ConfigWrapper

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    Private Sub unlock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            AjustaADPI(Me)
        End If
        CheckStatus()
    End Sub

    Private Sub CheckStatus()
        ' A policy that cannot be read shows as the phone's default, unchecked.
        Try
            CheckBox1.Checked = (Registry.GetInt(Registry.RootKey.LocalMachine, "Security\Policies\Policies", "0000101a") = 1)
        Catch ex As Exception
            CheckBox1.Checked = False
        End Try
        Try
            CheckBox2.Checked = (Registry.GetInt(Registry.RootKey.LocalMachine, "Security\Policies\Policies", "00001001") = 1)
        Catch ex As Exception
            CheckBox2.Checked = False
        End Try
    End Sub

    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked = True Then
            PonPolitica("0000101a", 1)
        Else
            PonPolitica("0000101a", 0)
        End If
    End Sub

    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        If CheckBox2.Checked = True Then
            PonPolitica("00001001", 1)
        Else
            PonPolitica("00001001", 2)
        End If
    End Sub

    ''' <summary>
    ''' As in fSystem: a direct write, read back; only when the read-back differs a provisioning
    ''' document is applied, and if that throws too, PLockedMess is shown.
    ''' </summary>
    Private Sub PonPolitica(ByVal nombre As String, ByVal valor As Integer)
        Dim xmlstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\Security\Policies\Policies""><parm name=""" & nombre & """ value=""" & valor & """ datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"

        Registry.SetInt(Registry.RootKey.LocalMachine, "Security\Policies\Policies", nombre, valor)
        If Registry.GetInt(Registry.RootKey.LocalMachine, "Security\Policies\Policies", nombre) <> valor Then
            Try
                vxml.ProcessXml(xmlstr)
            Catch ex As Exception
                Call PLockedMess()
            End Try
        End If

        RegChd = True
    End Sub

End Class
