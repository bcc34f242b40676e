' Reads the screen's horizontal DPI through native Windows CE calls and, on screens 240 or 320
' pixels wide, scales a form's controls by a fixed factor. AjustaADPI is the entry point: it gets
' the DPI from BuscaDPI, then walks the control tree through EscalaObjeto. At 96 DPI that walk
' also enlarges fonts and uses LlegaAbajo to stretch controls that reach the lower edge.
' TomaNombreControl and EncuentraControl map between controls and form fields by reflection, and
' MantienePortrait returns a landscape display to portrait.
Option Explicit On 

Public Class HiRes
    Const LOGPIXELSX As Integer = 88     ' Logical pixels/inch in X 

    <System.Runtime.InteropServices.DllImport("Coredll.dll", _
    EntryPoint:="GetDeviceCaps")> _
    Private Shared Function GetDeviceCaps(ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("Coredll.dll", _
    EntryPoint:="GetDC")> _
    Private Shared Function GetDC(ByVal hwnd As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("Coredll.dll", _
    EntryPoint:="ReleaseDC")> _
    Private Shared Function ReleaseDC(ByVal hwnd As Integer, ByVal hDc As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes the DC of the whole screen (window handle 0) and reads LOGPIXELSX. It releases the DC
    ''' before returning so the handle is not held.
    ''' </summary>
    Public Shared Function BuscaDPI() As Integer
        Dim dpi As Integer
        Dim scrDC As Integer        ' Screen device context 

        ' Get the screen device context and resolution. 
        scrDC = GetDC(0)
        dpi = GetDeviceCaps(scrDC, LOGPIXELSX)

        ' Release the device context. 
        ReleaseDC(0, scrDC)
        Return dpi
    End Function

    Public Shared Sub AjustaADPI(ByVal formulario As System.Windows.Forms.Form)
        Dim res As Boolean
        Dim dpi As Integer
        Dim anchopantalla As Integer

        anchopantalla = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        ' Only these two widths lead to scaling. The DPI is still read on other screens but is not
        ' used.
        res = (anchopantalla = 240 Or anchopantalla = 320)

        dpi = BuscaDPI()

        If Not res Then Exit Sub

        ' Starts at the form itself, which is not resized; only its descendants are. For example,
        ' a Left of 11 becomes 11 × 1.3636 = 14.9996, stored as 15.
        EscalaObjeto(formulario, formulario, 1.3636, dpi)
    End Sub

    Private Shared Sub EscalaObjeto(ByVal formulario As System.Windows.Forms.Form, _
                                    ByVal objeto As System.Windows.Forms.Control, _
                                    ByVal escala As Double, _
                                    ByVal dpi As Integer)

        Dim nombrecontrol As String
        Dim elcontrol As System.Windows.Forms.Control, otro As System.Windows.Forms.PictureBox
        Dim cosa As System.Type
        If objeto Is formulario Then GoTo saltaescala

        If dpi = 96 Then
            ' The 26 extra pixels are added before scaling, so they grow to about 35 after the
            ' multiply (26 × 1.3636 = 35.45).
            If LlegaAbajo(formulario, objeto, escala, False) Then objeto.Height = objeto.Height + 26
        End If

        ' Each product is converted back to Integer on assignment, which rounds. Parents are
        ' resized before their children are visited.
        objeto.Top = (objeto.Top * escala)
        objeto.Left = (objeto.Left * escala)
        objeto.Width = (objeto.Width * escala)
        objeto.Height = (objeto.Height * escala)

        If objeto.GetType() Is GetType(System.Windows.Forms.PictureBox) Then
            nombrecontrol = TomaNombreControl(formulario, objeto)
            If Right(nombrecontrol, 3) = "_hi" Then
            Else
                If Not (otro Is Nothing) Then
                End If
            End If
        End If


        If dpi = 96 Then
            cosa = objeto.GetType()
            ' Only these exact types are matched, not subclasses. A 9-point font becomes about
            ' 12.27 points.
            If (cosa Is GetType(System.Windows.Forms.TextBox) Or _
            cosa Is GetType(System.Windows.Forms.Label) Or _
            cosa Is GetType(System.Windows.Forms.Button) Or _
            cosa Is GetType(System.Windows.Forms.CheckBox) Or _
            cosa Is GetType(System.Windows.Forms.RadioButton) Or _
            cosa Is GetType(System.Windows.Forms.ComboBox)) Then

                objeto.Font = _
                New System.Drawing.Font(objeto.Font.Name, _
                CType(objeto.Font.Size * escala, Single), _
                objeto.Font.Style)
            End If
        End If

saltaescala:
        ' A ToolBar's children are not visited. Every other control's children are scaled
        ' recursively with the same factor and DPI.
        If Not objeto.Controls Is Nothing And Not objeto.GetType() Is GetType(System.Windows.Forms.ToolBar) Then
            For Each elcontrol In objeto.Controls
                EscalaObjeto(formulario, elcontrol, escala, dpi)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Scans every instance field of the form's type and returns the name of the first field
    ''' holding this exact control. One leading underscore is stripped from that name, and Nothing
    ''' is returned when no field matches.
    ''' </summary>
    Private Shared Function TomaNombreControl(ByVal formulario As System.Windows.Forms.Form, _
    ByVal objeto As System.Windows.Forms.Control) As String
        Dim campos() As System.Reflection.FieldInfo
        Dim campo As System.Reflection.FieldInfo
        Dim nombre As String
        campos = formulario.GetType.GetFields( _
                System.Reflection.BindingFlags.NonPublic Or _
                System.Reflection.BindingFlags.Public Or _
                System.Reflection.BindingFlags.Instance Or _
                System.Reflection.BindingFlags.IgnoreCase)
        For Each campo In campos
            If campo.GetValue(formulario) Is objeto Then
                nombre = campo.Name
                If nombre.Substring(0, 1) = "_" _
                Then nombre = nombre.Substring(1)
                Return nombre
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Does the reverse lookup: it reads the field named "_" plus nom on the control's type,
    ''' ignoring case. It returns Nothing when the field is missing or empty.
    ''' </summary>
    Private Shared Function EncuentraControl(ByVal objeto As System.Windows.Forms.Control, _
    ByVal nom As String) As System.Windows.Forms.Control
        Dim campo As System.Reflection.FieldInfo, NombreVariable As String, elcontrol As System.Object
        NombreVariable = "_" & nom
        campo = objeto.GetType.GetField(NombreVariable, _
        System.Reflection.BindingFlags.NonPublic Or _
        System.Reflection.BindingFlags.Public Or _
        System.Reflection.BindingFlags.Instance Or _
        System.Reflection.BindingFlags.IgnoreCase)
        If campo Is Nothing Then
            Return Nothing
        Else
            elcontrol = campo.GetValue(objeto)
            If elcontrol Is Nothing Then
                Return Nothing
            Else
                Return CType(elcontrol, System.Windows.Forms.Control)
            End If
        End If
    End Function

    Public Shared Sub MantienePortrait()
        ' Does nothing unless tengofoco is set.
        If Not tengofoco Then Exit Sub
        Dim ancho As Integer, alto As Integer
        Dim modo As ScreenOrientation.ScreenMode

        ancho = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        alto = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        ' Width greater than height is taken as landscape, and the display is switched to Angle0.
        If ancho > alto Then
            modo = New ScreenOrientation.ScreenMode
            modo.ChangeMode(ScreenOrientation.Orientation.Angle0)
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a control reaches the bottom band. A direct child of the form reaches it
    ''' when its bottom is at least 268. With escalado True, the geometry is divided by escala
    ''' first, because ancestors are already scaled by the time a child is checked.
    ''' </summary>
    Private Shared Function LlegaAbajo(ByVal formulario As System.Windows.Forms.Form, _
            ByVal objeto As System.Windows.Forms.Control, ByVal escala As Double, ByVal escalado As Boolean) As Boolean

        If objeto.Parent Is formulario Then
            If Not escalado Then
                If objeto.Top + objeto.Height >= 268 Then
                    Return True
                Else
                    Return False
                End If
            Else
                If objeto.Top / escala + objeto.Height / escala >= 268 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            ' A nested control only counts if its parent reaches the band too. The control's own
            ' bottom must then be within 26 of the parent's unscaled height. For example, a parent
            ' height of 300 gives 300 / 1.3636 ≈ 220, minus 26 leaves 194.
            If Not LlegaAbajo(formulario, objeto.Parent, escala, True) Then
                Return False
            Else
                If objeto.Top + objeto.Height >= objeto.Parent.Height / escala - 26 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function
End Class
