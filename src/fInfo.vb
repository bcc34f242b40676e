Public Class fInfo

    Public Sub New()
        MyBase.New()

        'Required for Windows Form Designer support
        InitializeComponent()

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    Private Sub fInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mem As New MEMORYSTATUS
        Dim bateria As New SYSTEM_POWER_STATUS_EX2
        Dim libre, total, totallibre As ULong

        If Screen.PrimaryScreen.Bounds.Width < Screen.PrimaryScreen.Bounds.Height Then
            AjustaADPI(Me)
        End If

        ' OSType fills vOSVersion, so it is called first.
        Label1.Text = "OS: " & OSType() & " " & vOSVersion
        Label2.Text = "OEM: " & fstrOEM()
        Label3.Text = "Owner: " & GetOwner()

        GlobalMemoryStatus(mem)
        Label4.Text = "RAM: " & EnMB(mem.dwTotalPhys) & " MB, free " & EnMB(mem.dwAvailPhys) & " MB"
        GetDiskFreeSpaceEx("", libre, total, totallibre)
        Label5.Text = "Storage: " & EnMB(total) & " MB, free " & EnMB(totallibre) & " MB"
        Label6.Text = "Total memory: " & TotalMemory() & " MB"

        GetSystemPowerStatusEx2(bateria, System.Runtime.InteropServices.Marshal.SizeOf(bateria), False)
        ' A BatteryFlag of 128 means the phone has no battery.
        Label7.Text = "AC: " & IIf(bateria.ACLineStatus = 1, "On", "Off") & ", Battery: " & _
            IIf(bateria.BatteryFlag = 128, "none", bateria.BatteryLifePercent & "%")
    End Sub

    ''' <summary>
    ''' Bytes in MB with two decimals, as TotalMemory gives them.
    ''' </summary>
    Private Function EnMB(ByVal bytes As Double) As Double
        Return Math.Round(bytes / 1048576, 2)
    End Function

End Class
