' Shared helpers for a Windows CE device-tweaking program. They wrap coredll calls for power,
' memory, storage, window messages and process launch, and add path helpers, an owner-based
' numeric code, a run counter kept in the registry, and network time setting. Module fields carry
' state between calls: TimeSynchr leaves the raw time-server reply in text1, and ponHora must run
' after it to parse that text and set the clock. GetOwner feeds RxPxNx, GetStorageCardNames feeds
' ExisteStorageCard, and ExtraeAndExec chains AppPath, DeleteFile, ExtraeArchivo and Execute to
' drop an embedded cab beside the program and hand it to the installer.
Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Buffer
Imports System.Security.Cryptography
Imports System.Text
Imports System.Collections
Imports System.Reflection
Imports System.IO
Imports System.Threading
Imports System.Data


Module General

    ''' <summary>
    ''' Set to True by ExtraeAndExec right after the installer is launched; nothing in this module
    ''' sets it back to False.
    ''' </summary>
    Public RegChd As Boolean = False
    Public inRetry As Integer
    Public daLastAttemptedSync As Date
    Public stPrimaryFormat As String
    Public vOSVersion As String
    Public SelFile As String
    Public quien As Integer
    Friend tengofoco As Boolean
    Public aMenu() As String

    ''' <summary>
    ''' SetInputMode sends these values as the lParam of the input-mode message, so they must fit in
    ''' a UShort.
    ''' </summary>
    Public Enum InputMode
        Spell = 0
        T9 = 1
        Numbers = 2
        Text = 3
    End Enum
    Private Const SPI_GETOEMINFO As Integer = 258
    Private Const SPI_GETPLATFORMTYPE As Integer = 257

#Region "Declares"
    ''' <summary>
    ''' Passed ByRef to GlobalMemoryStatus, so the field order must match the native record the call
    ''' fills; TotalMemory reads only dwTotalPhys.
    ''' </summary>
    Public Structure MEMORYSTATUS
        Public dwLength As UInt32
        Public dwMemoryLoad As UInt32
        Public dwTotalPhys As UInt32
        Public dwAvailPhys As UInt32
        Public dwTotalPageFile As UInt32
        Public dwAvailPageFile As UInt32
        Public dwTotalVirtual As UInt32
        Public dwAvailVirtual As UInt32
    End Structure

    Public Class SYSTEM_POWER_STATUS_EX
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As UInteger
        Public BatteryFullLifeTime As UInteger
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As UInteger
        Public BackupBatteryFullLifeTime As UInteger
    End Class

    ''' <summary>
    ''' Sequential layout keeps the declaration order in memory, so the native call can fill the
    ''' fields by position. The EX2 form adds voltage, current, temperature and chemistry fields
    ''' after the fields that match the EX form.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class SYSTEM_POWER_STATUS_EX2
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryLifePercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As UInteger
        Public BatteryFullLifeTime As UInteger
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryLifePercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As UInteger
        Public BackupBatteryFullLifeTime As UInteger
        Public BatteryVoltage As UInteger
        Public BatteryCurrent As UInteger
        Public BatteryAverageCurrent As UInteger
        Public BatteryAverageInterval As UInteger
        Public BatterymAHourConsumed As UInteger
        Public BatteryTemperature As UInteger
        Public BackupBatteryVoltage As UInteger
        Public BatteryChemistry As Byte
    End Class

    ''' <summary>
    ''' Every pointer argument is declared as Integer, so Execute passes zero for the attributes,
    ''' environment, directory, startup and process-info arguments.
    ''' </summary>
    <DllImport("CoreDll.DLL")> _
    Private Function CreateProcess(ByVal imageName As String, _
    ByVal cmdLine As String, ByVal lpProcessAttributes As Integer, _
    ByVal lpThreadAttributes As Integer, ByVal boolInheritHandles As Integer, _
    ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, _
    ByVal lpszCurrentDir As Integer, ByVal si As Integer, ByVal pi As Integer) As Integer
    End Function

    Declare Function GetSystemMetrics Lib "Coredll" (ByVal nIndex As Long) As Long
    Declare Function GetUserDefaultLangID Lib "Coredll" () As Integer
    Declare Function GetUserDefaultLCID Lib "Coredll" () As Long
    Declare Sub GetSystemInfo Lib "Coredll" (ByVal SystemInfo As Long)
    Declare Function GetSystemPowerStatusEx Lib "Coredll" (ByVal PowerStatus As Long, ByVal Update As Long) As Long
    Declare Function ShellExecuteEx Lib "Coredll" (ByVal ExecuteInfo As Long) As Long

    <DllImport("coredll")> _
    Public Function GetSystemPowerStatusEx( _
    ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX, ByVal fUpdate As Boolean) As UInt32
    End Function

    <DllImport("coredll")> _
            Public Function GetSystemPowerStatusEx2( _
ByVal lpSystemPowerStatus As SYSTEM_POWER_STATUS_EX2, ByVal dwLen As UInt32, ByVal fUpdate As Boolean) As UInt32
    End Function
    ''' <summary>
    ''' pvParam is a String, so the caller must supply a pre-sized buffer; fstrOEM passes 128 spaces
    ''' and its length.
    ''' </summary>
    <DllImport("coredll.dll")> _
    Public Function SystemParametersInfo( _
                                  ByVal uiAction As Int32, _
                                   ByVal uiParam As Int32, _
                                   ByVal pvParam As [String], _
                                   ByVal fWinIni As Int32) As Int32
    End Function

    <DllImport("coredll.dll")> _
    Public Sub GlobalMemoryStatus(ByRef ms As MEMORYSTATUS)

    End Sub
    <DllImport("CoreDll.dll")> _
    Function GetSystemMemoryDivision(ByRef lpdwStorePages As UInteger, ByRef lpdwRamPages As UInteger, _
   ByRef lpdwPageSize As UInteger) As Integer
    End Function
    <DllImport("coredll.dll")> _
    Public Function GetDiskFreeSpaceEx(ByVal directory As String, _
    ByRef lpFreeBytesAvailableToCaller As ULong, _
    ByRef lpTotalNumberOfBytes As ULong, _
    ByRef lpTotalNumberOfFreeBytes As ULong) As Int32
    End Function
    ''' <summary>
    ''' GetFolderPath passes these values straight through as the nFolder argument of
    ''' SHGetSpecialFolderPath.
    ''' </summary>
    Public Enum SpecialFolder
        ApplicationData = 26
        DesktopDirectory = 16
        Favorites = 6
        Fonts = 20
        Personal = 5
        ProgramFiles = 38
        Programs = 2
        Recent = 8
        StartMenu = 11
        Startup = 7
        Windows = 36
    End Enum

    <DllImport("coredll.dll")> _
    Public Function SHGetSpecialFolderPath(ByVal hwndOwner As IntPtr, _
             ByVal lpszPath As StringBuilder, ByVal nFolder As Integer, ByVal fCreate As Int32) As Boolean
    End Function


    ''' <summary>
    ''' Finds the control's native handle by briefly giving it mouse capture and reading GetCapture.
    ''' The input-mode message then goes to that window's first child. GetCapture reports capture
    ''' for the calling thread, so this must run on the control's UI thread.
    ''' </summary>
    Public Sub SetInputMode(ByVal ctrl As Control, ByVal mode As InputMode)


        Const GW_CHILD As Integer = 5
        Const EM_SP_SETINPUTMODE As UShort = &HDE

        ' While Capture is True the control is the capture window, so GetCapture returns its
        ' handle; capture is released at once so mouse input is not held.
        ctrl.Capture = True

        Dim hwnd = GetCapture()
        ctrl.Capture = False

        ' The first child window receives the input-mode message.
        Dim hwndChild = GetWindow(hwnd, GW_CHILD)

        ' The mode is narrowed to UShort for lParam; the enum values 0 to 3 fit.
        SendMessage(hwndChild, EM_SP_SETINPUTMODE, 0, mode)

    End Sub

    <DllImport("coredll.dll")> _
    Public Function GetCapture() As IntPtr

    End Function


    <DllImport("coredll.dll")> _
    Public Function GetWindow(ByVal hWnd As IntPtr, ByVal uCmd As Integer) As IntPtr

    End Function

    <DllImport("coredll.dll")> _
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As UShort, ByVal wParam As UShort, ByVal lParam As UShort) As UShort

    End Function
#End Region

    Public veces As Integer = 0

    ''' <summary>
    ''' Returns the names of root folders whose attributes include both Directory and Temporary. If
    ''' none match, the array is empty rather than Nothing.
    ''' </summary>
    Function GetStorageCardNames() As String()

        Dim ArrStorage As New ArrayList
        Dim di As DirectoryInfo = New DirectoryInfo("\")


        Dim dira() As DirectoryInfo
        dira = di.GetDirectories()
        Dim ndx As Integer
        For ndx = 0 To dira.Length - 1
            Dim entry As DirectoryInfo = dira(ndx)
            Dim fa As Integer = entry.Attributes
            ' Both bits must be set, so an ordinary folder carrying only Directory is skipped.
            If (fa And (FileAttributes.Directory Or FileAttributes.Temporary)) = _
                (FileAttributes.Directory Or FileAttributes.Temporary) Then
                ArrStorage.Add(entry.Name)

            End If
        Next

        Dim getList() As String = CType(ArrStorage.ToArray(GetType(String)), String())
        Return getList

    End Function

    ''' <summary>
    ''' Trims the path, then collects characters from the second position up to the next backslash.
    ''' For example, "\Storage Card\a.txt" gives "Storage Card". Without a further backslash, it
    ''' returns everything after the first character. The result is also kept in the module field
    ''' vDriveName.
    ''' </summary>
    Public Function GetDriveName(ByVal vlongname As String) As String

        Dim i As Integer
        vlongname = Trim(vlongname)
        vDriveName = ""
        For i = 2 To Len(vlongname)
            Dim vtempchar As String
            vtempchar = Mid(vlongname, i, 1)
            If StrComp(vtempchar, "\", CompareMethod.Text) <> 0 Then
                vDriveName = vDriveName & vtempchar
            Else
                Exit For
            End If
        Next
        vDriveName = Trim(vDriveName)
        Return vDriveName

    End Function

    Public vDriveName As String

    ''' <summary>
    ''' LastIndexOf gives -1 when there is no backslash, so +1 makes the start 0 and the whole
    ''' trimmed string comes back. For example, "\a\b.txt" gives "b.txt".
    ''' </summary>
    Public Function GetFileName(ByVal vlongname As String) As String
        vlongname = Trim(vlongname)
        vlongname = vlongname.Substring(vlongname.LastIndexOf("\") + 1)
        Return vlongname

    End Function

    ''' <summary>
    ''' Removes the file name by length and also drops the first character. For example, "\a\b.txt"
    ''' has length 8 and its name "b.txt" has length 5, so Substring(1, 2) returns "a\", with the
    ''' trailing backslash kept.
    ''' </summary>
    Public Function PathNoName(ByVal fPathAndFname As String) As String
        Dim fname, fPath As String
        fname = GetFileName(fPathAndFname)
        fPath = fPathAndFname.Substring(1, fPathAndFname.Length - (fname.Length + 1))
        Return fPath

    End Function
    ''' <summary>
    ''' Only files are counted, so a folder that holds just subfolders returns True. A missing
    ''' folder makes GetFiles throw to the caller.
    ''' </summary>
    Friend Function EmptyFolder(ByVal vPath As String) As Boolean
        Dim FolderInfo As New DirectoryInfo(vPath)
        Dim FileInfo() As FileInfo
        FileInfo = FolderInfo.GetFiles("*.*")
        If FileInfo.Length <> 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Lists files in the parent folder that match the name used as a search pattern, and keeps the
    ''' length of the last match. No match returns 0 silently; an exception shows a message and also
    ''' returns 0.
    ''' </summary>
    Friend Function FileSize(ByVal fPathAndFname As String) As Long
        Dim fname, fPath As String
        fname = GetFileName(fPathAndFname)
        fPath = PathNoName(fPathAndFname)

        Dim FileInfo As IO.FileInfo
        Dim DirInfo As New IO.DirectoryInfo(fPath)
        Dim FilesInfo() As IO.FileInfo
        Dim vsize As Long = 0
        Try
            FilesInfo = DirInfo.GetFiles(fname)
            For Each FileInfo In FilesInfo
                vsize = FileInfo.Length
            Next
        Catch ex As Exception
            MsgBox("File Not Found")
        End Try
        Return vsize

    End Function

    ''' <summary>
    ''' Reads the owner name from the current user's ControlPanel\Owner key. When the value is
    ''' absent, it warns the user and returns an empty string, which RxPxNx checks for.
    ''' </summary>
    Function GetOwner() As String
        Dim owner As String

        Dim vm As String = "No key found"

        If Registry.ExisteValor(Registry.RootKey.CurrentUser, "ControlPanel\Owner", "Name") Then
            owner = Registry.GetString(Registry.RootKey.CurrentUser, "ControlPanel\Owner", "Name")
            owner = Trim(owner)
            Return owner
        Else
            MessageBox.Show(vm, "Error Message!", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return ""
        End If


    End Function

    Sub PLockedMess()

        Dim vm = "Your phone is locked and this registry key could not be changed. Contact your service operator and ask them to unlock your phone. It's your right."
        MessageBox.Show(vm, "Error Message!", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

    End Sub

    ''' <summary>
    ''' Rnd lies in [0, 1), so Int(501 * r + 200) falls between 200 and 700; for example, r = 0.5
    ''' gives 450. The clamps turn 700 into 699, so the result is always three digits.
    ''' ChequeaTPrueba relies on that fixed width.
    ''' </summary>
    Function genera() As String


        Randomize()
        Dim Up, Down, numero As Long
        Up = 700
        Down = 200
        numero = CLng(Int((Up - Down + 1) * Rnd() + Down))
        If numero > 700 Then
            numero = 699
        End If
        If numero < 200 Then
            numero = 201
        End If
        Return numero.ToString.TrimEnd

    End Function

    ''' <summary>
    ''' Keeps a run counter in the TCom value as three random digits, the count digit, then three
    ''' random digits. The first run stores a count of 1, for example "4501312", and returns True.
    ''' Each later run reads the character at index 3 and adds 1. Counts up to 4 are written back
    ''' with fresh random digits. The method returns True while the count is 3 or less. A stored 3
    ''' becomes 4, is written, and returns False; a stored 4 becomes 5, is not written, and also
    ''' returns False.
    ''' </summary>
    Function ChequeaTPrueba() As Boolean


        Dim t As String

        If Registry.ExisteValor(Registry.RootKey.CurrentUser, "Software\Microsoft", "TCom") = False Then

            t = genera() & "1" & genera()
            Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft", "TCom", t)
            MessageBox.Show("This tool will run only 3 times, after that you will have to paid for it if you want to keep it.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return True
        Else
            t = Registry.GetString(Registry.RootKey.CurrentUser, "Software\Microsoft", "TCom")
            ' This local veces hides the module-level field of the same name, so the shared field
            ' is never changed here.
            Dim veces As Integer = Int(t.Substring(3, 1)) + 1
            If veces <= 4 Then
                t = genera() & veces.ToString & genera()
                Registry.SetString(Registry.RootKey.CurrentUser, "Software\Microsoft", "TCom", t)
                If veces = 3 Then
                    MessageBox.Show("Please undo any undesired trick, this is the last time that you will be able to use this TRIAL.", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If

            End If
            If veces > 3 Then

                Return False
            Else

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Turns the owner name into a numeric string: each character code is multiplied by a weight
    ''' that starts at 49 and drops by 3 per position, and the products are summed. For example,
    ''' "AB" gives 65*49 + 66*46 = 6221, returned as "06221".
    ''' </summary>
    Function RxPxNx() As String

        Dim letra, x As Integer
        Dim tota As Double = 0
        Dim ow As String = GetOwner()
        Dim o As String = ow.TrimEnd(" "c)

        If o.Length = 0 Then
            MsgBox("Please go to Start\Settings\Owner Information and type your name there or you wont be able to use this program.")
            Application.Exit()
        End If


        ' Names longer than 10 characters keep their first 5 and last 5 characters, so at most ten
        ' weights, from 49 down to 22, are used and every weight stays positive.
        If Len(o) > 10 Then
            o = Left(o, 5) & Right(o, 5)
        End If

        For x = 0 To Len(o) - 1
            letra = Asc(Mid(o, x + 1, 1))
            tota = tota + (letra * (49 - x * 3))
        Next

        If tota < 0 Then
            tota = tota + 65536
        End If

        ' The sum is padded with leading zeros to at least five digits; longer sums are not cut.
        Dim threeChars As String = tota.ToString.PadLeft(5, "0")

        Return threeChars

    End Function


    Public strOEM As String


    ''' <summary>
    ''' The ReadOnly flag is subtracted only when it is set, so no other attribute bit is changed.
    ''' ExtraeAndExec wraps this call in Try because the file may not exist yet.
    ''' </summary>
    Public Sub DeleteFile(ByVal filename As String)
        Dim fi As New System.IO.FileInfo(filename)
        If (fi.Attributes And System.IO.FileAttributes.ReadOnly) Then
            fi.Attributes -= System.IO.FileAttributes.ReadOnly
        End If

        System.IO.File.Delete(filename)
    End Sub

    ''' <summary>
    ''' Also stores "major.minor.build" in vOSVersion. Major 3 is split by build number and major 4
    ''' by a minor version above 20, so 4.21 gives "WM2003SE" and 4.20 gives "WM2003". Major 5 gives
    ''' "WM5", and any other major gives "UnKnown".
    ''' </summary>
    Public Function OSType() As String

        Dim OSvers As String


        OSvers = "UnKnown"

        vOSVersion = Trim(Environment.OSVersion.Version.Major.ToString) & "." & Trim(Environment.OSVersion.Version.Minor.ToString) & "." & Trim(Environment.OSVersion.Version.Build.ToString)
        If Environment.OSVersion.Version.Major = 3 Then
            If Environment.OSVersion.Version.Build < 11171 Then
                OSvers = "PPC2000"
                Return OSvers
            Else
                OSvers = "PPC2002"
                Return OSvers
            End If
        ElseIf Environment.OSVersion.Version.Major = 4 Then
            If Environment.OSVersion.Version.Minor > 20 Then
                OSvers = "WM2003SE"
                Return OSvers
            Else
                OSvers = "WM2003"
                Return OSvers
            End If
        Else

            If Environment.OSVersion.Version.Major = 5 Then
                OSvers = "WM5"
                Return "WM5"
            End If
        End If
        Return OSvers

    End Function
    Public Function IsConnected() As Boolean
        Dim result As Boolean = True
        ' The wait cursor stays up for the whole request and is restored on both the success and
        ' the failure path.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Dim request As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create("http://www.google.com"), _
        System.Net.HttpWebRequest)
        ' HttpWebRequest.Timeout is in milliseconds, so this waits 10 seconds. Any exception,
        ' including a timeout, is reported as not connected.
        request.Timeout = 10000
        Try
            Dim resp As System.Net.HttpWebResponse = CType(request.GetResponse(), System.Net.HttpWebResponse)
            resp.Close()
            result = True
        Catch
            result = False
        End Try

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Return result
    End Function
    Function AppPath() As String
        Dim path As String

        ' CodeBase is the URI of the executable, so its local path is taken. The returned folder
        ' has no trailing backslash, so callers add "\".
        path = System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly.GetName().CodeBase).LocalPath)
        Return path
    End Function


    Public Sub Execute(ByVal exeName As String, ByVal cmdLine As String)
        ' The native return value is ignored, so a failed launch goes unnoticed by callers.
        CreateProcess(exeName, cmdLine, 0, 0, 0, 0, 0, 0, 0, 0)

    End Sub

    Public Function fstrOEM()
        Dim s As String
        s = Space(128)
        ' The native call writes into the 128-space buffer; Trim then removes the padding, and the
        ' result is also kept in strOEM.
        SystemParametersInfo(SPI_GETOEMINFO, s.Length, s, 0)
        strOEM = s.Trim()
        Return strOEM
    End Function

    ''' <summary>
    ''' Adds total storage for the root volume (empty path) to physical RAM, each converted to
    ''' megabytes and rounded to two places. For example, 64 MB of RAM is 67108864 / 1048576 = 64.
    ''' The return values of the native calls are not checked.
    ''' </summary>
    Function TotalMemory() As Double
        Dim libre, total, totallibre As ULong
        GetDiskFreeSpaceEx("", libre, total, totallibre)

        Dim disco As Double = Math.Round(CType(total / 1048576, Decimal), 2)
        Dim mem As New MEMORYSTATUS

        GlobalMemoryStatus(mem)

        Dim ram As Double = Math.Round(CType(mem.dwTotalPhys / 1048576, Decimal), 2)

        Return ram + disco

    End Function
    ''' <summary>
    ''' Copies the manifest resource named "assemblyName.nomrec" to a file. By default the file goes
    ''' in the executing module's folder with a trailing backslash and keeps the resource name.
    ''' Every exception is swallowed, and no value is assigned, so the Integer result is 0. A
    ''' missing resource makes the BinaryReader constructor throw before the file is created.
    ''' </summary>
    Public Function ExtraeArchivo(ByVal nomrec As String, Optional ByVal carpeta As String = "", Optional ByVal archivo As String = "") As Integer

        Try

            'Determinamos la carpeta de la aplicación si no lo han informado
            Dim laappDVA As [Assembly] = [Assembly].GetExecutingAssembly()
            Dim captura As Byte
            Dim srecurso As String = laappDVA.GetName.Name & "." & nomrec

            If carpeta = "" Then
                carpeta = laappDVA.GetModules()(0).FullyQualifiedName
                carpeta = IO.Path.GetDirectoryName(carpeta)
                If Right(carpeta, 1) <> "\" Then
                    carpeta = carpeta & "\"
                End If
            End If

            If archivo = "" Then
                archivo = nomrec
            End If

            Dim ldatosrecurso As IO.Stream = laappDVA.GetManifestResourceStream(srecurso)
            Dim leerdatos As New IO.BinaryReader(ldatosrecurso)
            Dim losdatos As IO.Stream = IO.File.Create(carpeta & archivo)
            Dim grabardatos As New IO.BinaryWriter(losdatos)
            Dim salir As Boolean = False
            ' Bytes are copied one at a time until ReadByte throws at the end of the stream; that
            ' exception is the only way out of the loop.
            Do Until salir
                Try
                    captura = leerdatos.ReadByte
                    grabardatos.Write(captura)
                Catch exitee As System.Exception
                    salir = True
                End Try
            Loop
            grabardatos.Close()
            leerdatos.Close()

        Catch ex As System.Exception
        End Try

    End Function

    Public text1 As String = ""


    ''' <summary>
    ''' Opens TCP port 13 on a public time server and reads one reply into text1 for ponHora. If the
    ''' connection fails, the method shows a message and returns early, leaving text1 unchanged. If
    ''' the read fails, it shows a message and text1 is cleared.
    ''' </summary>
    Public Sub TimeSynchr()

        Dim tcpClient As New System.Net.Sockets.TcpClient

        Dim nistDatum(64) As Byte
        Dim success As Boolean = False
        Dim bDatumRead As Boolean = False


        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Dim request As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create("http://www.google.com"), _
        System.Net.HttpWebRequest)
        request.Timeout = 10
        Try
            Dim resp As System.Net.HttpWebResponse = CType(request.GetResponse(), System.Net.HttpWebResponse)
            resp.Close()
        Catch
        End Try



        Try
            tcpClient.Connect("time.nist.gov", 13)
            success = True
        Catch ex As System.Exception

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            success = False
            MessageBox.Show("Connection Failed", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try

        If success Then
            Try
                Dim nistStream As System.Net.Sockets.NetworkStream = tcpClient.GetStream()
                ' A single Read may return fewer than 64 bytes. The decode still covers 64 bytes,
                ' so any unread bytes stay zero in text1.
                nistStream.Read(nistDatum, 0, 64)
                text1 = System.Text.Encoding.ASCII.GetString(nistDatum, 0, 64)
                tcpClient.Close()

                bDatumRead = True
            Catch ex As System.Exception
                bDatumRead = False
                tcpClient.Close()
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                MessageBox.Show("Failed to read data from time server...", "", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)


            End Try
        End If

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        If Not bDatumRead Then
            text1 = ""
        End If

    End Sub

    ''' <summary>
    ''' Reads 17 characters of text1 starting at index 7 and takes two-digit fields at offsets 0, 3,
    ''' 6, 9, 12 and 15 for year (plus 2000), month, day, hour, minute and second. It then sets the
    ''' device clock from them with milliseconds at 0. An empty or short text1, or out-of-range
    ''' fields, lands in the Catch and shows a message.
    ''' </summary>
    Public Sub ponHora()
        Dim sDateTime As String
        Try

            sDateTime = text1.Substring(7, 17)
            Dim lYear As Int32 = 2000 + Val(sDateTime.Substring(0, 2))
            Dim lMonth As Int32 = Val(sDateTime.Substring(3, 2))
            Dim lDay As Int32 = Val(sDateTime.Substring(6, 2))
            Dim lHour As Int32 = Val(sDateTime.Substring(9, 2))
            Dim lMinut As Int32 = Val(sDateTime.Substring(12, 2))
            Dim lSecond As Int32 = Val(sDateTime.Substring(15, 2))
            Dim tempDateTime As New System.DateTime(lYear, lMonth, lDay, lHour, lMinut, lSecond)

            ' ToLocalTime treats the parsed value as UTC, and later ToUniversalTime treats the
            ' reparsed value as local. Apart from daylight-saving edges, the two conversions
            ' cancel, so SetSystemTime receives the fields read from text1.
            tempDateTime = tempDateTime.ToLocalTime()

            Dim stFormat = "yy/MM/dd HH:mm:sszzz"


            ' Substring(0, 17) cuts off the zzz offset, which leaves the same field offsets as the
            ' first parse.
            sDateTime = tempDateTime.ToString(stFormat).Substring(0, 17)
            lYear = 2000 + Val(sDateTime.Substring(0, 2))
            lMonth = Val(sDateTime.Substring(3, 2))
            lDay = Val(sDateTime.Substring(6, 2))
            lHour = Val(sDateTime.Substring(9, 2))
            lMinut = Val(sDateTime.Substring(12, 2))
            lSecond = Val(sDateTime.Substring(15, 2))
            Dim tempDateTimeUtc As New System.DateTime(lYear, lMonth, lDay, lHour, lMinut, lSecond)

            tempDateTimeUtc = tempDateTimeUtc.ToUniversalTime()

            Dim st As systime.SYSTEMTIME = New systime.SYSTEMTIME
            st.wYear = System.Convert.ToUInt16(tempDateTimeUtc.Year)
            st.wMonth = System.Convert.ToUInt16(tempDateTimeUtc.Month)
            st.wDay = System.Convert.ToUInt16(tempDateTimeUtc.Day)
            st.wHour = System.Convert.ToUInt16(tempDateTimeUtc.Hour)
            st.wMinute = System.Convert.ToUInt16(tempDateTimeUtc.Minute)
            st.wSecond = System.Convert.ToUInt16(tempDateTimeUtc.Second)
            st.wMilliseconds = 0
            systime.SetSystemTime(st)
            MessageBox.Show("Time Ajusted", "Tweaks2K2 .NET", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

        Catch ex As System.Exception
            MessageBox.Show("Failed to set time. Check NTP String Format.")
        End Try


    End Sub

    Public Function GetFolderPath(ByVal folder As SpecialFolder) As String
        Const MAX_PATH = 260
        ' The buffer capacity is MAX_PATH plus 2; the native call's Boolean result is not checked.
        Dim path As New StringBuilder(MAX_PATH + 2)
        SHGetSpecialFolderPath(IntPtr.Zero, path, folder, 0)
        Return path.ToString
    End Function

    ''' <summary>
    ''' Returns True when any root storage folder is named "STORAGE CARD" in any letter case, or
    ''' when more than one such folder exists. A single card with any other name returns False.
    ''' </summary>
    Public Function ExisteStorageCard() As Boolean
        Dim strList() As String = GetStorageCardNames()
        Dim i As Integer
        For i = 0 To strList.Length - 1

            If strList(i).ToUpper() = "STORAGE CARD" Then
                Return True
            End If
        Next
        If strList.Length > 1 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Warns the user, removes any earlier copy of the cab (errors ignored), then writes the
    ''' embedded resource with the same name into the executing assembly's folder. It then launches
    ''' the platform installer with the cab path. It does not wait for the installer to finish, so
    ''' RegChd becomes True as soon as the launch call returns.
    ''' </summary>
    Public Sub ExtraeAndExec(ByVal CabName As String)
        MessageBox.Show("This part of the registry is Locked, to go around this fact and apply this trick Tweaks2K2 needs to install a registry key, please acept the installation by pressing OK.", "", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Try
            DeleteFile(AppPath() & "\" & CabName)
        Catch ex As Exception

        End Try
        General.ExtraeArchivo(CabName)

        Execute("\Windows\wceload.exe", AppPath() & "\" & CabName)
        General.RegChd = True

    End Sub
End Module
