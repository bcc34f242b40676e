' Reads a group of device settings into six check boxes, a provider name box and a provider combo
' when the form loads, and writes each setting back when its box is clicked. Each write goes first
' through the provisioning XML wrapper in vxml and then again through the direct registry helpers,
' so a value can still land when one path fails. The provider override depends on Provider.txt in
' the application folder, whose lines pair a registry value name with a display name after the
' last equals sign. Two menu items move a fixed list of DLL files between main storage and the
' storage card's System folder, which MenuItem4 allows only while the system path box is checked.
Imports System.IO

Public Class fsystem2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared by the click handlers to submit provisioning XML documents, each of which sets or
    ''' removes a single registry value.
    ''' </summary>
    Private vxml As New DeviceConfigLib.ConfigWrapper
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Opens the help page in the device browser at its system section anchor; the page is
        ' looked up under AppPath.
        Execute("\windows\iexplore.exe", AppPath & "\tweaks2k2.htm#system")
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs once as the form loads: it adjusts the layout for portrait screens, makes sure the
    ''' provider list file exists, and then fills every control through checkstatus. The call to
    ''' checkstatus comes last because checkstatus reads Provider.txt.
    ''' </summary>
    Private Sub fsystem2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ancho, alto As Integer
        ancho = Screen.PrimaryScreen.Bounds.Width
        alto = Screen.PrimaryScreen.Bounds.Height
        ' Portrait means the screen is taller than it is wide. A 240 by 320 screen calls
        ' AjustaADPI, while a 320 by 240 screen skips it.
        If ancho < alto Then
            AjustaADPI(Me)
        End If
        ' ExtraeArchivo is asked for Provider.txt only when the file is missing, so a copy already
        ' in the folder is left as it is.
        If Not File.Exists(AppPath & "\Provider.txt") Then
            ExtraeArchivo("Provider.txt", "", "")
        End If
        checkstatus()
    End Sub
    ''' <summary>
    ''' Sets each control from the current registry and file state. The only write is creating a
    ''' missing shutter sound value. Because it sets Checked from code, which raises
    ''' CheckStateChanged but not Click, filling the form does not run the handlers that write
    ''' settings.
    ''' </summary>
    Private Sub checkstatus()
        Dim res As Registry.valor_registro()
        Dim FoundD As Boolean
        'verificamos obex
        Try
            ' Any exception from GetInt here leaves the box unchecked, the same as a stored value
            ' other than 1.
            If GetInt(RootKey.LocalMachine, "SOFTWARE\Microsoft\Obex", "IsEnabled") = 1 Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
        Catch ex As Exception
            CheckBox1.Checked = False
        End Try
        'verificamos camera sound
        If ExisteClave(RootKey.LocalMachine, "Software\ArcSoft\Camera") Then
            ' The box shows the inverse of the stored value. Shutter sound 1 leaves the box
            ' unchecked, because checking it writes 0 in CheckBox2_Click.
            If ExisteValor(RootKey.LocalMachine, "Software\ArcSoft\Camera", "Shutter sound") Then
                If GetInt(RootKey.LocalMachine, "Software\ArcSoft\Camera", "Shutter sound") = 1 Then
                    CheckBox2.Checked = False
                Else
                    CheckBox2.Checked = True
                End If
            Else
                ' When the key exists but the value does not, the value is created as 1 so the
                ' registry agrees with the unchecked box.
                SetInt(RootKey.LocalMachine, "Software\ArcSoft\Camera", "Shutter sound", 1)
                CheckBox2.Checked = False
            End If
        Else
            ' Without the camera key the option has nothing to act on, so the box is greyed out
            ' and unchecked.
            CheckBox2.Enabled = False
            CheckBox2.Checked = False
        End If
        'verificamos provider
        res = ListValues(RootKey.LocalMachine, "SOFTWARE\Microsoft\RIL\OperatorNames")
        ' Only the first value under OperatorNames, res(0), is used. Its name links the registry
        ' to a line in Provider.txt, and its data is the custom name shown in TextBox1.
        Dim provider As String = ""
        FoundD = False
        TextBox1.Text = ""
        CheckBox3.Checked = False
        Try
            ' Any stored value means an override is active, so the box is checked and the stored
            ' name is shown. An exception on the way leaves the box unchecked.
            If res.Length = 0 Then                 'No hay nada en el registro
                CheckBox3.Checked = False
            Else
                TextBox1.Text = GetString(RootKey.LocalMachine, "SOFTWARE\Microsoft\RIL\OperatorNames", res(0).nombre)
                FoundD = True
                CheckBox3.Checked = True
            End If
        Catch ex As Exception
            CheckBox3.Checked = False
        End Try
        ' While an override is active, the combo and the name box are locked. The value name and
        ' the text they chose then cannot change until the box is cleared.
        If CheckBox3.Checked Then
            ComboBox1.Enabled = False
            TextBox1.Enabled = False
        Else
            ComboBox1.Enabled = True
            TextBox1.Enabled = True
        End If
        Dim freader As System.IO.StreamReader
        Dim tmp As String
        Try
            ' The combo list is rebuilt from scratch, one item per line of the file, in file
            ' order.
            freader = New System.IO.StreamReader(AppPath & "\provider.txt")  'leemos de archivo
            ComboBox1.Items.Clear()
            Do
                tmp = freader.ReadLine()
                If tmp Is Nothing Then
                    'nada para leer salimos del loop
                Else
                    ' The text after the last equals sign is the display name. For example, the
                    ' line ABC=My Net gives My Net. A line without an equals sign gives the whole
                    ' line, because LastIndexOf returns -1 and adding 1 gives 0.
                    ComboBox1.Items.Add(tmp.Substring(tmp.LastIndexOf("=") + 1))
                    ' InStr returns the position of a case-insensitive match, and any nonzero
                    ' position counts as True. FoundD guards res(0), which does not exist when the
                    ' registry list is empty. If several lines contain the value name, the last
                    ' one read sets provider.
                    If FoundD AndAlso InStr(tmp, res(0).nombre, CompareMethod.Text) Then
                        provider = tmp.Substring(tmp.LastIndexOf("=") + 1)
                    End If
                End If
            Loop While Not tmp Is Nothing
            freader.Close()
        Catch err As Exception
            MsgBox("The file could not be read: " & err.Message)
        End Try
        ' provider stays empty when nothing matched or no override exists, which leaves the combo
        ' text blank.
        ComboBox1.Text = provider
        'VERIFICAMOS SiSTEM PATH
        If ExisteStorageCard() Then
            Dim paths As String()
            Dim i As Integer = 0
            ' When there is no storage card, this branch is skipped and the box is greyed out.
            ' Otherwise the box is driven by the entries of the loader's SystemPath list that
            ' contain Card\, compared without regard to case.
            paths = GetStringMulti(RootKey.LocalMachine, "Loader", "SystemPath")
            For i = 0 To paths.Length - 1
                If InStr(paths(i), "Card\", CompareMethod.Text) Then
                    CheckBox4.Checked = True
                Else
                    CheckBox4.Checked = False
                End If
            Next
        Else
            CheckBox4.Checked = False
            CheckBox4.Enabled = False
        End If
        'VERIFICAMOS FULL SCREEN
        If ExisteValor(RootKey.LocalMachine, "SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV1", "PreferredWidth") Then
            ' The video option shows as on only when the WMV1 width equals 220, the width
            ' CheckBox5_Click writes when checked. The 160 it writes when unchecked, or any other
            ' width, shows as off, and a missing value greys the box out.
            If GetInt(RootKey.LocalMachine, "SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV1", "PreferredWidth") = 220 Then
                CheckBox5.Checked = True
            Else
                CheckBox5.Checked = False
            End If
        Else
            CheckBox5.Checked = False
            CheckBox5.Enabled = False
        End If
        'VERIFICAMOS CheckBox6
        If ExisteValor(RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "GridView") Then
            ' This box is inverted like the shutter box. GridView 1 leaves it unchecked and any
            ' other stored number checks it, matching the values CheckBox6_Click writes.
            If GetInt(RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "GridView") = 1 Then
                CheckBox6.Checked = False
            Else
                CheckBox6.Checked = True
            End If
        Else
            CheckBox6.Checked = False
            CheckBox6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Left empty because settings are written only from Click. User clicks raise Click, but the
    ''' Checked assignments in checkstatus do not, so loading the form changes nothing.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
    End Sub

    ''' <summary>
    ''' Checked writes IsEnabled 1 and unchecked writes 0, each time first through provisioning XML
    ''' and then directly. A provisioning failure shows PLockedMess, while a failing direct write is
    ''' ignored. The Exit Sub keeps the enable path from falling through into the disable path.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        Dim xmlOnstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\Obex""><parm name=""IsEnabled"" value=""1"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        Dim xmlOffstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\Obex""><parm name=""IsEnabled"" value=""0"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        If CheckBox1.Checked Then
            Try
                vxml.ProcessXml(xmlOnstr)
            Catch ex As Exception
                PLockedMess()
            End Try
            Try
                SetInt(RootKey.LocalMachine, "SOFTWARE\Microsoft\Obex", "IsEnabled", 1)
            Catch ex As Exception
            End Try
            Exit Sub
        End If
        Try
            vxml.ProcessXml(xmlOffstr)
        Catch ex As Exception
            PLockedMess()
        End Try
        Try
            SetInt(RootKey.LocalMachine, "SOFTWARE\Microsoft\Obex", "IsEnabled", 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckStateChanged
    End Sub
    ''' <summary>
    ''' Checking means silence. It writes Shutter sound 0, and unchecking writes 1, the reverse of
    ''' the box state, matching how checkstatus reads the value. Failures are handled as in
    ''' CheckBox1_Click.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        Dim xmlOnstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\Software\ArcSoft\Camera""><parm name=""Shutter sound"" value=""1"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        Dim xmlOffstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\Software\ArcSoft\Camera""><parm name=""Shutter sound"" value=""0"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
        If CheckBox2.Checked Then
            Try
                vxml.ProcessXml(xmlOffstr)
            Catch ex As Exception
                PLockedMess()
            End Try
            Try
                SetInt(RootKey.LocalMachine, "Software\ArcSoft\Camera", "Shutter sound", 0)
            Catch ex As Exception
            End Try
            Exit Sub
        Else
            Try
                vxml.ProcessXml(xmlOnstr)
            Catch ex As Exception
                PLockedMess()
            End Try
            Try
                SetInt(RootKey.LocalMachine, "Software\ArcSoft\Camera", "Shutter sound", 1)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub CheckBox3_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckStateChanged
    End Sub
    ''' <summary>
    ''' Checking stores the TextBox1 text as the data of the OperatorNames value named by the
    ''' Provider.txt line whose display part equals the combo text. Unchecking deletes the first
    ''' value under OperatorNames and unlocks the inputs.
    ''' </summary>
    Private Sub CheckBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        Dim curname, tmp As String
        Dim freader As System.IO.StreamReader
        Try
            ' The file is read on every click, even when unchecking, although in that case curname
            ' is later taken from the registry instead.
            freader = New System.IO.StreamReader(AppPath & "\provider.txt")  'leemos de archivo
            Do
                tmp = freader.ReadLine()
                If tmp Is Nothing Then
                    'nada para leer salimos del loop
                Else
                    ' This maps the selected display name back to its value name, the part before
                    ' the last equals sign. With the line ABC=My Net and the combo text My Net,
                    ' curname becomes ABC. Trailing spaces in the combo text are trimmed before
                    ' comparing, and a later matching line replaces an earlier one.
                    If tmp.Substring(tmp.LastIndexOf("=") + 1) = ComboBox1.Text.TrimEnd Then
                        curname = tmp.Substring(0, tmp.LastIndexOf("="))
                    End If
                End If
            Loop While Not tmp Is Nothing
            freader.Close()
        Catch err As Exception
            MsgBox("The file could not be read: " & err.Message)
        End Try
        'EMPIEZA EL XML
        If CheckBox3.Checked Then
            ' Both inputs must be non-empty before anything is written. Returning here also skips
            ' setting RegChd.
            If Len(TextBox1.Text) = 0 Then
                MessageBox.Show("Please, type a New Name.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If Len(ComboBox1.Text) = 0 Then
                MessageBox.Show("Please, select your current Service Provider.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Both the value name and the new name pass through EscapeXml. Quotes, ampersands or
            ' angle brackets typed by the user therefore stay inside their attribute values
            ' instead of changing the document.
            Dim tmpxmlOnstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\RIL\OperatorNames""><parm name=""" & EscapeXml(curname) & """ value=""" & EscapeXml(TextBox1.Text) & """ datatype=""string"" /></characteristic></characteristic></wap-provisioningdoc>"
            Try
                vxml.ProcessXml(tmpxmlOnstr)
            Catch ex As Exception
                PLockedMess()
            End Try
            Try
                SetString(RootKey.LocalMachine, "SOFTWARE\Microsoft\RIL\OperatorNames", curname, TextBox1.Text)
            Catch ex As Exception
            End Try
            ' The inputs are locked after saving so the shown pair stays tied to the stored value,
            ' as checkstatus shows it on the next load.
            ComboBox1.Enabled = False
            TextBox1.Enabled = False
        Else         'Checkbox no checado
            Dim res As Registry.valor_registro()
            res = ListValues(RootKey.LocalMachine, "SOFTWARE\Microsoft\RIL\OperatorNames")
            ' With no stored value there is nothing to remove, so this path only reaches the
            ' RegChd assignment.
            If res.Length = 0 Then
            Else
                curname = res(0).nombre
                ' The noparm element names the value for the provisioning engine to remove, and
                ' DeleteValue then removes it directly as well. Only the first listed value is
                ' removed, the same one checkstatus displays.
                Dim tmpxmlOffstr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\RIL\OperatorNames""><noparm name=""" & EscapeXml(curname) & """ value=""" & EscapeXml(TextBox1.Text) & """ datatype=""string"" /></characteristic></characteristic></wap-provisioningdoc>"
                Try
                    vxml.ProcessXml(tmpxmlOffstr)
                Catch ex As Exception
                    PLockedMess()
                End Try
                Try
                    DeleteValue(RootKey.LocalMachine, "SOFTWARE\Microsoft\RIL\OperatorNames", curname)
                Catch ex As Exception
                End Try
                ' Clearing and re-enabling the inputs returns the form to the state checkstatus
                ' shows when no override exists. The refresh makes the cleared combo text visible
                ' at once.
                ComboBox1.Text = ""
                ComboBox1.Refresh()            'forzando refresh
                TextBox1.Text = ""
                ComboBox1.Enabled = True
                TextBox1.Enabled = True
            End If
        End If
        ' Set after either branch completes, including the case where the registry list was empty.
        RegChd = True
    End Sub

    ''' <summary>
    ''' Replaces the ampersand first so the entities added afterwards are not escaped a second time.
    ''' For example, A&amp;B "x" becomes A&amp;amp;B &amp;quot;x&amp;quot;. Nothing is returned
    ''' unchanged, and joining Nothing into a string with &amp; adds no text, so the attribute ends
    ''' up empty.
    ''' </summary>
    Private Function EscapeXml(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("&", "&amp;").Replace("""", "&quot;").Replace("<", "&lt;").Replace(">", "&gt;")
    End Function

    Private Sub CheckBox4_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckStateChanged
    End Sub

    ''' <summary>
    ''' Checking appends the storage card System folder to the list saved under the program's
    ''' current-user key and writes the result to the loader's SystemPath. Unchecking writes the
    ''' saved list back unchanged, but only when the card folder is empty.
    ''' </summary>
    Private Sub CheckBox4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        Dim paths() As String
        Dim tmppaths() As String
        Dim i As Integer = 0
        'Corriendo sistema de archivos
        paths = GetStringMulti(RootKey.CurrentUser, "Software\Tweaks2K2 .NET SP", "SysPath")
        If CheckBox4.Checked Then
            ' ReDim with an upper bound of paths.Length gives one more slot than paths has. A
            ' saved list of 2 entries yields indices 0 to 2, and index 2 receives the card folder.
            ReDim tmppaths(paths.Length)          'arreglo auxiliar
            For i = 0 To paths.Length - 1
                tmppaths(i) = paths(i)
            Next
            tmppaths(paths.Length) = "\Storage Card\System\"      'anadimos el SC al final de dicho arreglo
            SetStringMulti(RootKey.LocalMachine, "Loader", "SystemPath", tmppaths)

            'creamos la carpeta System en la SC
            Try
                ' The folder is created after the registry write, and a failure to create it is
                ' ignored, so the path entry is kept either way.
                System.IO.Directory.CreateDirectory("\Storage Card\System\")
            Catch ex As Exception
            End Try
        Else        'desactivamos opcion 3
            ' While files remain in the folder, the old path is not restored and the box is set
            ' back to checked. Setting Checked from code does not raise Click again.
            If EmptyFolder("\Storage Card\System") Then            'Checamos si la carpeta esta vacia
                SetStringMulti(RootKey.LocalMachine, "Loader", "SystemPath", paths)
            Else
                CheckBox4.Checked = True
                MsgBox("Folder \Storage Card\System is not empty. Please move back all files to their original folders and try again.")
            End If
        End If
        RegChd = True
    End Sub

    ''' <summary>
    ''' Runs only while CheckBox4 is checked, as the message in the else branch explains. It moves
    ''' each listed DLL that exists into the card's System folder and totals the bytes that arrived.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim tmpfile As String
        If CheckBox4.Checked Then
            ' Dim dlls(11) declares indices 0 to 11, so the list has twelve entries. Paths that do
            ' not exist on the device are skipped.
            Dim dlls(11) As String
            dlls(0) = "\Storage\Program Files\Resco\RZipShell.dll"
            dlls(1) = "\Storage\Program Files\Resco\RFileShell.dll"
            dlls(2) = "\Storage\Program Files\Resco\RCrypting.dll"
            dlls(3) = "\Storage\Windows\RZipShell.dll"
            dlls(4) = "\Storage\Windows\RFileShell.dll"
            dlls(5) = "\Storage\Windows\RCrypting.dll"
            dlls(6) = "\Storage\Program Files\Microsoft Pocket Streets\PsBthGps.dll"
            dlls(7) = "\Storage\Program Files\Microsoft Pocket Streets\PSDevSet.dll"
            dlls(8) = "\Storage\Program Files\BetaPlayer\gx.dll"
            dlls(9) = "\Storage\Windows\PsBthGps.dll"
            dlls(10) = "\Storage\Windows\PSDevSet.dll"
            dlls(11) = "\Storage\Windows\gx.dll"
            Dim dllfile As String
            Dim bytesmoved As Long = 0
            Cursor.Current = Cursors.WaitCursor
            For Each dllfile In dlls
                If File.Exists(dllfile) Then
                    ' GetFileName drops the folder, so entries with the same file name in
                    ' different folders go to the same card file, and the later entry replaces the
                    ' earlier one.
                    tmpfile = GetFileName(dllfile)
                    If File.Exists("\Storage Card\System\" & tmpfile) Then
                        Try
                            ' A copy already on the card is deleted first because File.Move throws
                            ' when the target exists. If the delete or the move fails, a message
                            ' names the file and the loop goes on with the next entry.
                            DeleteFile("\Storage Card\System\" & tmpfile)
                            File.Move(dllfile, "\Storage Card\System\" & tmpfile)
                            ' The size is read at the new location after the move, so only files
                            ' that actually moved add to the total.
                            bytesmoved += FileSize("\Storage Card\System\" & tmpfile)
                        Catch ex As Exception
                            Cursor.Current = Cursors.Default
                            MsgBox("File " & tmpfile & " in use.")
                        End Try
                    Else
                        Try
                            File.Move(dllfile, "\Storage Card\System\" & tmpfile)
                            bytesmoved += FileSize("\Storage Card\System\" & tmpfile)
                        Catch ex As Exception
                            Cursor.Current = Cursors.Default
                            MsgBox("File " & tmpfile & " in use. Please, close all applications and try again")
                        End Try
                    End If
                End If
            Next
            Cursor.Current = Cursors.Default
            Dim kbmoved As Double
            ' For example, 1536 bytes gives 1.5 KB, and 160000 bytes gives 156.25 KB.
            kbmoved = Math.Round(bytesmoved / 1024, 2)            'fix el 2 lugares dps del punto
            MsgBox(kbmoved.ToString & " KBs has been moved to your Storage Card.")
        Else
            MsgBox("Please, apply first the registry hack to include the Storage Card in your System Path and be sure that you have turned off/on your phone before you use this option again.")
        End If
    End Sub

    ''' <summary>
    ''' Reverses MenuItem4 for the six program-folder entries only. A file is moved only when the
    ''' card holds a copy, and any copy already at the target is deleted first because File.Move
    ''' will not overwrite. Each failure shows a message and the loop continues.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        MsgBox("This option will only move back to RAM, files that previously were moved out of RAM by Tweaks2K2.")
        Dim dlls(5) As String
        Dim tmpfile As String
        dlls(0) = "\Storage\Program Files\Resco\RZipShell.dll"
        dlls(1) = "\Storage\Program Files\Resco\RFileShell.dll"
        dlls(2) = "\Storage\Program Files\Resco\RCrypting.dll"
        dlls(3) = "\Storage\Program Files\Microsoft Pocket Streets\PsBthGps.dll"
        dlls(4) = "\Storage\Program Files\Microsoft Pocket Streets\PSDevSet.dll"
        dlls(5) = "\Storage\Program Files\BetaPlayer\gx.dll"
        Dim dllfile As String
        Dim bytesmoved As Long = 0
        Cursor.Current = Cursors.WaitCursor
        For Each dllfile In dlls
            tmpfile = GetFileName(dllfile)
            If File.Exists("\Storage Card\System\" & tmpfile) Then
                If File.Exists(dllfile) Then
                    'anadir si ya existe en ram
                    Try
                        DeleteFile(dllfile)
                        File.Move("\Storage Card\System\" & tmpfile, dllfile)
                        bytesmoved += FileSize(dllfile)
                    Catch ex As Exception
                        Cursor.Current = Cursors.Default
                        MsgBox("File " & tmpfile & " in use. Please, close all applications and try again")
                    End Try
                Else
                    Try
                        File.Move("\Storage Card\System\" & tmpfile, dllfile)
                        ' The size is read after the move, at the destination in main storage.
                        bytesmoved += FileSize(dllfile)
                    Catch ex As Exception
                        Cursor.Current = Cursors.Default
                        MsgBox("File " & tmpfile & " in use. Please, close all applications and try again")

                    End Try

                End If
            End If
        Next
        Cursor.Current = Cursors.Default
        Dim kbmoved As Double
        ' Uses the same rounding as MenuItem4, so 2048 moved bytes report as 2 KB.
        kbmoved = Math.Round(bytesmoved / 1024, 2)            'fix el 2 lugares dps del punto
        MsgBox(kbmoved.ToString & " KBs has been moved to your RAM.")
    End Sub

    Private Sub CheckBox5_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckStateChanged
    End Sub
    ''' <summary>
    ''' Runs only when BuscaDPI returns a value below 120; otherwise it shows a message and writes
    ''' nothing. Checked sets PreferredWidth 220 and PreferredHeight 176 on nine video codec keys,
    ''' and unchecked sets 160 and 120. Each value is sent as its own provisioning document.
    ''' </summary>
    Private Sub CheckBox5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.Click
        Dim xmlstr As String
        If BuscaDPI() < 120 Then
            If CheckBox5.Checked Then
                Cursor.Current = Cursors.WaitCursor
                ' Widths are written for all nine keys first and heights second. checkstatus reads
                ' back only the WMV1 width, so that entry decides how the box shows on the next
                ' load.
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP42""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP43""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP4S""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV1""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV2""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV3""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVA""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVP""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WVP2""><parm name=""PreferredWidth"" value=""220"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)

                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP42""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP43""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP4S""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV1""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV2""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV3""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVA""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVP""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WVP2""><parm name=""PreferredHeight"" value=""176"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                Cursor.Current = Cursors.Default
            Else
                Cursor.Current = Cursors.WaitCursor
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP42""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP43""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP4S""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV1""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV2""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV3""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVA""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVP""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WVP2""><parm name=""PreferredWidth"" value=""160"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)

                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP42""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP43""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\MP4S""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV1""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV2""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMV3""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVA""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WMVP""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                xmlstr = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKLM\SOFTWARE\Microsoft\MediaPlayer\ASFCodecs\Video\WVP2""><parm name=""PreferredHeight"" value=""120"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
                vxml.ProcessXml(xmlstr)
                Cursor.Current = Cursors.Default
            End If
            ' The stored player info files in both storage locations are removed after either
            ' choice.
            If File.Exists("\Storage Card\WMPInfo.xml") Then
                File.Delete("\Storage Card\WMPInfo.xml")
            End If
            If File.Exists("\Storage\WMPInfo.xml") Then
                File.Delete("\Storage\WMPInfo.xml")
            End If
        Else
            MsgBox("Sorry, this option does not work properly in your phone.")
        End If
        ' Set whenever the handler returns normally, including when the DPI test fails and nothing
        ' was written.
        RegChd = True
    End Sub
    Private Sub CheckBox6_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckStateChanged
    End Sub
    ''' <summary>
    ''' Checked writes GridView 0 and unchecked writes 1, the inverse mapping checkstatus expects. A
    ''' failing provisioning call or direct write is ignored here without any message.
    ''' </summary>
    Private Sub CheckBox6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.Click
        If CheckBox6.Checked Then
            Dim xmlStr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKCU\Software\Microsoft\Shell\StartMenu""><parm name=""GridView"" value=""0"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
            Try
                vxml.ProcessXml(xmlStr)
            Catch ex As Exception
            End Try
            Try
                SetInt(RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "GridView", 0)
            Catch ex As Exception
            End Try
        Else
            Dim xmlStr As String = "<wap-provisioningdoc><characteristic type=""Registry""><characteristic type=""HKCU\Software\Microsoft\Shell\StartMenu""><parm name=""GridView"" value=""1"" datatype=""integer"" /></characteristic></characteristic></wap-provisioningdoc>"
            Try
                vxml.ProcessXml(xmlStr)
            Catch ex As Exception
            End Try
            Try
                SetInt(RootKey.CurrentUser, "Software\Microsoft\Shell\StartMenu", "GridView", 1)
            Catch ex As Exception
            End Try
        End If
        RegChd = True
    End Sub
End Class
