' Reads a set of Windows CE registry values when the form loads and shows each one in a check box,
' then writes the matching values back when the user clicks a box. Loading only sets Checked, and
' the CheckStateChanged handlers are empty, so filling the form does not write to the registry;
' writes happen only in the Click handlers. For several HKLM settings a direct write through
' Registry is read back, and if the value did not take, the same change is sent as a provisioning
' XML document through vxml. Every Click handler except CheckBox9 then sets the shared RegChd
' flag, and the menu items open helper dialogs, a help page and a time synchronisation.
Option Strict Off
Option Explicit On 
Public Class fSystem
	
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Add any initialization after the InitializeComponent() call
		
	End Sub
	
	''' <summary>
	''' Single configuration wrapper used by all the fallback ProcessXml calls on this form; any
	''' exception from it is routed to PLockedMess.
	''' </summary>
	Dim vxml As New DeviceConfigLib.ConfigWrapper
    
	Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Width below height means a portrait screen, e.g. 240 by 320, and only then is AjustaADPI
	''' applied to the form before the boxes are filled.
	''' </summary>
	Private Sub fSystem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		Dim ancho As Integer
        Dim alto As Integer
		
		ancho = Screen.PrimaryScreen.Bounds.Width
		alto = Screen.PrimaryScreen.Bounds.Height
		
		If ancho < alto Then
			AjustaADPI(Me)
		End If
		
		CheckStatus()
		
	End Sub
	
	''' <summary>
	''' Each box is ticked from a different test: an integer equal to an expected value, the
	''' existence of a value, or a substring in a string. Most GetInt reads are wrapped so that a
	''' throw leaves the box unticked; the ExisteValor and GetString reads are not wrapped.
	''' </summary>
	Private Sub CheckStatus()
		
		Dim id As String
		Dim s1 As String
		
		Try
			
			' Either ClearType location holding 1 is enough to tick the box; VB Or evaluates both
			' reads, so a throw from either one lands in the Catch.
			If (Registry.GetInt(Registry.RootKey.LocalMachine, "ControlPanel\MainLCD", "ClearType") = 1) Or (Registry.GetInt(Registry.RootKey.LocalMachine, "System\GDI\ClearType", "ClearType") = 1) Then
				CheckBox1.Checked = True
			Else
				CheckBox1.Checked = False
			End If
			
		Catch ex As Exception		
			CheckBox1.Checked = False
		End Try
		
		' Only presence is tested here and for CheckBox6 and CheckBox7; the content of Script does
		' not matter.
		If Registry.ExisteValor(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\CallDrop", "Script") = True Then
			CheckBox2.Checked = True
		Else
			CheckBox2.Checked = False
		End If
		
		' AniType must be exactly 1; any other number or a failed read leaves the box unticked.
		Try
			If Registry.GetInt(Registry.RootKey.LocalMachine, "System\GWE\Menu", "AniType") = 1 Then
				CheckBox3.Checked = True
			Else
				CheckBox3.Checked = False
			End If
		Catch ex As Exception
			CheckBox3.Checked = False
		End Try
		
		
		Try
			Dim gl As Integer
			gl = Registry.GetInt(Registry.RootKey.LocalMachine, "SYSTEM\GDI\GLYPHCACHE", "limit")
			' Both 32768 and 40960 count as the enlarged cache, although ticking the box writes
			' 32768 only.
			If (gl = 32768) Or (gl = 40960) Then
				CheckBox4.Checked = True
			Else
				CheckBox4.Checked = False
			End If
		Catch ex As Exception
			CheckBox4.Checked = False
		End Try
		
		' The test is inverted: the box is ticked when "w3" is absent from the ring tone script,
		' because InStr returns 0 when it finds nothing.
		s1 = Registry.GetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\RingTone0", "Script")
		
		Try
			If (InStr(s1, "w3") <> 0) Then
				CheckBox5.Checked = False
			Else
				CheckBox5.Checked = True
			End If
		Catch ex As Exception
			CheckBox5.Checked = False
		End Try
		
		If Registry.ExisteValor(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\Clock", "Script") = True Then
			CheckBox6.Checked = True
		Else
			CheckBox6.Checked = False
		End If
		
		If Registry.ExisteValor(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\MenuPopup", "Script") = True Then
			CheckBox7.Checked = True
		Else
			CheckBox7.Checked = False
		End If
		
		' MenuItem5 is disabled when either of the two ordering values is missing; nothing on this
		' form enables it again.
		If Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "Order") = False Then
			MenuItem5.Enabled = False
		End If
		
		If Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Microsoft\Shell\StartMRU", "InitialOrder") = False Then
			MenuItem5.Enabled = False
		End If
		
		' The value under the program's own CurrentUser key must exist and the HKLM timeout must
		' equal 200 for the box to be ticked; if the value exists but the timeout differs, the box
		' keeps the state it already had.
		If Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "CarrierShutdownTimeout") = False Then
			CheckBox8.Checked = False
		Else
			If Registry.GetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout") = 200 Then
				CheckBox8.Checked = True
			End If
		End If
		
		' Trailing spaces are trimmed before comparing, so "SmartPhone  " counts as the default
		' name.
		id = Registry.GetString(Registry.RootKey.LocalMachine, "Ident", "Name").TrimEnd(" "c)
		
		tID.Text = id
		
		' A non-default name ticks the box and locks the text box, so the name can only be edited
		' after reverting to the default through CheckBox9.
		If id = "SmartPhone" Then
			CheckBox9.Checked = False
		Else
			CheckBox9.Checked = True
			tID.Enabled = False
		End If
		
	End Sub
	
	''' <summary>
	''' These empty handlers are what CheckStatus triggers when it sets Checked, which is why
	''' loading the form changes nothing in the registry.
	''' </summary>
	Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
	End Sub
	Private Sub CheckBox2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckStateChanged
	End Sub
	Private Sub CheckBox3_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckStateChanged
	End Sub
	Private Sub CheckBox4_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckStateChanged
	End Sub
	Private Sub CheckBox5_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckStateChanged
	End Sub
	Private Sub CheckBox6_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckStateChanged
	End Sub
	Private Sub CheckBox7_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckStateChanged
	End Sub
	
	''' <summary>
	''' Click runs after the box has toggled, so Checked holds the state the user asked for. Direct
	''' writes to both ClearType locations come first, and the provisioning document is used only if
	''' a read-back disagrees.
	''' </summary>
	Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        
        Dim clearTypeFullOff As String
        Dim clearTypeFullOn As String

        'clean all relative registry keys
        clearTypeFullOff = "<wap-provisioningdoc><characteristic type=""Registry""><nocharacteristic type=""HKLM\System\GDI\ClearType""><noparm name=""ClearType"" value=""1"" datatype=""integer"" /></nocharacteristic><characteristic type=""HKLM\ControlPanel\MainLCD""><noparm name=""ClearType"" value=""1"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        ' The on document sets ClearType to 1 in both keys; the off document removes the GDI
        ' ClearType key and the MainLCD value through nocharacteristic and noparm elements.
        clearTypeFullOn = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\System\GDI\ClearType""><parm name=""ClearType"" value=""1"" datatype=""integer"" /></characteristic><characteristic type=""HKLM\ControlPanel\MainLCD""><parm name=""ClearType"" value=""1"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"

		If CheckBox1.Checked = True Then
			Registry.SetInt(Registry.RootKey.LocalMachine, "ControlPanel\MainLCD", "ClearType", 1)
			Registry.SetInt(Registry.RootKey.LocalMachine, "System\GDI\ClearType", "ClearType", 1)
			
            ' The fallback runs when either location does not read back as 1, even if the other
            ' one did.
            If Not ( Registry.GetInt(Registry.RootKey.LocalMachine, "ControlPanel\MainLCD", "ClearType" ) = 1 ) Or _
               Not ( Registry.GetInt(Registry.RootKey.LocalMachine, "System\GDI\ClearType", "ClearType") = 1 ) Then
                Try
                    vxml.ProcessXml(clearTypeFullOn)
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
			
		Else
			' Each delete has its own Try, so a failure on the first value does not skip the
			' second.
			Try
                Registry.DeleteValue(Registry.RootKey.LocalMachine, "ControlPanel\MainLCD", "ClearType")
            Catch ex As Exception
            End Try
            Try
                Registry.DeleteValue(Registry.RootKey.LocalMachine, "System\GDI\ClearType", "ClearType")
            Catch ex As Exception
                'do nothing if value does not exist
            End Try

            ' A value that survived the direct delete triggers the provisioning removal for both
            ' locations.
            If ( Registry.ExisteValor(Registry.RootKey.LocalMachine, "ControlPanel\MainLCD", "ClearType" ) ) Or _
               ( Registry.ExisteValor(Registry.RootKey.LocalMachine, "System\GDI\ClearType", "ClearType" ) ) Then
				Try
                    vxml.ProcessXml(clearTypeFullOff)
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
		End If
		
		RegChd = True
        
	End Sub
	
    ''' <summary>
    ''' Ticking stores an empty Script string, which ExisteValor still detects on the next load;
    ''' unticking removes the value and ignores any error.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click

         If CheckBox2.Checked = True Then
            Registry.SetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\CallDrop", "Script", "")
        Else
            Try
                Registry.DeleteValue(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\CallDrop", "Script")
            Catch ex As Exception
            End Try
        End If
        
        RegChd = True

    End Sub
	
	''' <summary>
	''' Same write, read back, then provision pattern as CheckBox1, with AniType 1 when ticked and 0
	''' when not; a stored 1 is also what CheckStatus needs to tick the box again.
	''' </summary>
	Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        Dim setnoanim As String
        Dim setanim As String

        setnoanim = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\System\GWE\Menu""><parm name=""AniType"" value=""0"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        setanim = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\System\GWE\Menu""><parm name=""AniType"" value=""1"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        If CheckBox3.Checked = True Then
            Registry.SetInt(Registry.RootKey.LocalMachine, "System\GWE\Menu", "AniType", 1)
            If Registry.GetInt(Registry.RootKey.LocalMachine, "System\GWE\Menu", "AniType") <> 1 Then
                Try
                    vxml.ProcessXml(setanim)
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
        Else
            Registry.SetInt(Registry.RootKey.LocalMachine, "System\GWE\Menu", "AniType", 0)
            If Registry.GetInt(Registry.RootKey.LocalMachine, "System\GWE\Menu", "AniType") <> 0 Then
                Try
                    vxml.ProcessXml(setnoanim)
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
        End If

        RegChd = True
	End Sub
	
	''' <summary>
	''' Ticking writes 32768 and unticking writes 8192, and each is read back before falling to the
	''' provisioning document with the same number. For example, if the read after writing 8192
	''' returns 32768, limitOff is processed.
	''' </summary>
	Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        Dim limitOff As String
        Dim limitOn As String

        limitOff = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SYSTEM\GDI\GLYPHCACHE""><parm name=""limit"" value=""8192"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        limitOn = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SYSTEM\GDI\GLYPHCACHE""><parm name=""limit"" value=""32768"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
		If CheckBox4.Checked = True Then
            Registry.SetInt(Registry.RootKey.LocalMachine, "SYSTEM\GDI\GLYPHCACHE", "limit", 32768)
            If Registry.GetInt(Registry.RootKey.LocalMachine, "SYSTEM\GDI\GLYPHCACHE", "limit") <> 32768 Then
                Try
                    vxml.ProcessXml(limitOn)
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
        Else
            Registry.SetInt(Registry.RootKey.LocalMachine, "SYSTEM\GDI\GLYPHCACHE", "limit", 8192)
            If Registry.GetInt(Registry.RootKey.LocalMachine, "SYSTEM\GDI\GLYPHCACHE", "limit") <> 8192 Then
                Try
                    vxml.ProcessXml(limitOff)
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
        End If

        RegChd = True
    End Sub
	
	''' <summary>
	''' Both branches edit the current ring tone script rather than replacing it. Ticking strips
	''' every "w3"; unticking inserts "w3" before every "r", e.g. "abr" becomes "abw3r", and a later
	''' tick strips it back to "abr".
	''' </summary>
	Private Sub CheckBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.Click
        Dim s2 As String
        s2 = Registry.GetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\RingTone0", "Script")

        If CheckBox5.Checked = True Then
            Registry.SetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\RingTone0", "Script", Replace(s2, "w3", ""))
        Else
            Registry.SetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\RingTone0", "Script", Replace(s2, "r", "w3r"))
        End If
		
		RegChd = True
	End Sub
	
	''' <summary>
	''' Ticking writes a fixed Script string for the Clock sound and unticking deletes the value,
	''' matching the presence test in CheckStatus.
	''' </summary>
	Private Sub CheckBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.Click
		
		If CheckBox6.Checked = True Then
            Registry.SetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\Clock", "Script", "f1m200t20pw2rc120w10t20pw2rc120w10t20pw2rc120w10t40pw2rc120w10t60pw2rw10t120pw2rw10f0")
        Else
            Registry.DeleteValue(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\Clock", "Script")
        End If
		
		RegChd = True
	End Sub
	
	''' <summary>
	''' Same presence-based pattern for the MenuPopup sound script.
	''' </summary>
	Private Sub CheckBox7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.Click
        If CheckBox7.Checked = True Then
            Registry.SetString(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\MenuPopup", "Script", "av0w0v0w0v0p")
        Else
            Registry.DeleteValue(Registry.RootKey.CurrentUser, "ControlPanel\Sounds\MenuPopup", "Script")
        End If
		RegChd = True
	End Sub
	
	
	''' <summary>
	''' Launches the executable at the given path with the local help page in the program folder,
	''' jumping to its system section.
	''' </summary>
	Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
		Execute("\windows\iexplore.exe", AppPath() & "\tweaks2k2.htm#system")
	End Sub

	''' <summary>
	''' text1 is cleared first, so a non-empty value afterwards shows that TimeSynchr obtained a
	''' time; only then does ponHora run, otherwise a warning is shown.
	''' </summary>
	Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
		
		text1 = ""
		TimeSynchr()
		If text1.Length > 0 Then
			ponHora()
		Else
			System.Windows.Forms.MessageBox.Show("Could not get the time from NIST Internet Time Service (ITS)", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
		End If
	End Sub

	''' <summary>
	''' The form's title is blanked while the modal StartM dialog is open and restored afterwards;
	''' the dialog is disposed explicitly because a form shown with ShowDialog is not disposed when
	''' it closes.
	''' </summary>
	Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
		Dim myStart As New StartM
		
		Dim t As String
		t = "Tweaks2K2 .NET"
		
		Me.Text = ""
		myStart.Text = t
		
		myStart.ShowDialog()
		myStart.Dispose()
		myStart = Nothing
		Me.Text = t
	End Sub

	''' <summary>
	''' Same pattern as MenuItem5 for the MRU dialog, which has no existence check like the one
	''' applied to MenuItem5.
	''' </summary>
	Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim myMru As New MRU

        Dim t As String
        t = "Tweaks2K2 .NET"

        Me.Text = ""
        myMru.Text = t

        myMru.ShowDialog()
        myMru.Dispose()
        myMru = Nothing
        Me.Text = t
	End Sub

    Private Sub CheckBox8_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Ticking sets both shutdown timeouts to 200. Unticking depends on NoSplashTime under the
    ''' program's own CurrentUser key: 1 means the HKLM values and the saved copies are deleted, and
    ''' anything else copies the saved CurrentUser timeouts back into HKLM.
    ''' </summary>
    Private Sub CheckBox8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox8.Click
        Dim timeout As Integer

        If CheckBox8.Checked = True Then
            Registry.SetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout", 200)
            Registry.SetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout", 200)
        Else
            If Registry.GetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "NoSplashTime") = 1 Then
                Registry.DeleteValue(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout")
                Registry.DeleteValue(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout")
                Try
                    Registry.DeleteValue(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "CarrierShutdownTimeout")
                    Registry.DeleteValue(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "MSShutdownTimeout")
                Catch ex As Exception
                End Try
            Else
                ' The saved value is copied as read; no range check is made before writing it.
                timeout = Registry.GetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "CarrierShutdownTimeout")
                Registry.SetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "CarrierShutdownTimeout", timeout)
                timeout = Registry.GetInt(Registry.RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "MSShutdownTimeout")
                Registry.SetInt(Registry.RootKey.LocalMachine, "SOFTWARE\Microsoft\Splash Screen", "MSShutdownTimeout", timeout)
            End If
        End If
        RegChd = True
    End Sub

    Private Sub CheckBox9_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Unlike the other boxes, this handler does not set RegChd, and it writes the name only
    ''' through provisioning documents.
    ''' </summary>
    Private Sub CheckBox9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox9.Click

        Dim setdefid As String
        Dim setcustomid As String

        setdefid = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\Ident""><parm name=""Name"" value=""SmartPhone"" datatype=""string"" /></characteristic></characteristic></wap-provisioningdoc>"
        ' The name is normalised in the text box itself: trailing spaces are dropped and inner
        ' spaces become underscores, e.g. "My Phone " becomes "My_Phone".
        tID.Text = tID.Text.TrimEnd(" "c).Replace(" ", "_")
        ' SecurityElement.Escape replaces characters such as <, >, & and quotes, so the name
        ' cannot break the value attribute.
        setcustomid = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\Ident""><parm name=""Name"" value=""" & System.Security.SecurityElement.Escape(tID.Text.TrimEnd(" "c)) & """ datatype=""string"" /></characteristic></characteristic></wap-provisioningdoc>"

        If CheckBox9.Checked = True Then
            ' The default name is refused and the box is unticked again; setting Checked here
            ' raises only CheckStateChanged, so this handler does not run a second time.
            If tID.Text.TrimEnd(" "c) = "SmartPhone" Then
                MessageBox.Show("SmartPhone is the default ID/Name, please select any other name.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                CheckBox9.Checked = False
            Else
                Try
                    vxml.ProcessXml(setcustomid)
                    tID.Enabled = False
                Catch ex As Exception
                    Call PLockedMess()
                End Try
            End If
        Else
            ' Unticking always provisions the default name, then unlocks the text box and shows
            ' the default there; on failure the text box stays as it was.
            Try
                vxml.ProcessXml(setdefid)
                tID.Enabled = True
                tID.Text = "SmartPhone"
            Catch ex As Exception
                Call PLockedMess()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same title handling and explicit Dispose as MenuItem5, for the fsystem2 dialog.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim fsys As New fsystem2

        Dim t As String
        t = "Tweaks2K2 .NET"

        Me.Text = ""
        fsys.Text = t

        fsys.ShowDialog()
        fsys.Dispose()
        fsys = Nothing
        Me.Text = t
    End Sub
End Class
