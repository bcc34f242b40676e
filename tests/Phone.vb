Imports System.Reflection

''' <summary>
''' Drives the program's screens as a user would. A timer on the screen's thread closes each
''' message box, keeping its text in Messages (and answering with Answers, OK when empty), and runs
''' the action given for a screen when that screen opens. Values are read back from the phone's
''' registry directly.
''' </summary>
Module Phone

    Public Messages As New List(Of String)
    Public Answers As New Queue(Of DialogResult)
    Private acciones As New Dictionary(Of Type, Action(Of Form))
    Private vistos As New HashSet(Of Form)
    Private fallo As Exception
    Private reloj As Timer

    ''' <summary>
    ''' Starts the watch on the screens; the runner starts it before each test.
    ''' </summary>
    Sub Watch()
        reloj = New Timer()
        reloj.Interval = 50
        AddHandler reloj.Tick, AddressOf Tick
        reloj.Start()
    End Sub

    ''' <summary>
    ''' Starts the program's main window, as the program's own Sub Main does.
    ''' </summary>
    Function StartMain() As Main
        Dim m As New Main()
        m.Show()
        Application.DoEvents()
        Return m
    End Function

    ''' <summary>
    ''' Chooses the menu item, runs the action on the screen it opens, then closes that screen.
    ''' </summary>
    Sub Open(Of T As Form)(ByVal item As MenuItem, ByVal accion As Action(Of T))
        Dim abierta As Boolean = False
        acciones(GetType(T)) = Sub(f As Form)
                                   abierta = True
                                   accion(CType(f, T))
                               End Sub
        item.PerformClick()
        If fallo IsNot Nothing Then
            Dim ex As Exception = fallo
            fallo = Nothing
            Throw New Exception("On " & GetType(T).Name & ": " & ex.Message, ex)
        End If
        Expect(abierta, GetType(T).Name & " opened")
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If vistos.Contains(f) OrElse Not f.Visible Then
                Continue For
            End If
            If f.GetType().Name = "MessageBoxForm" Then
                vistos.Add(f)
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            ElseIf acciones.ContainsKey(f.GetType()) Then
                vistos.Add(f)
                Dim accion As Action(Of Form) = acciones(f.GetType())
                acciones.Remove(f.GetType())
                ' Run outside the timer's tick, which does not fire again while it runs, so that
                ' the screens and messages the action opens are seen too.
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        accion(f)
                                                    Catch ex As Exception
                                                        fallo = ex
                                                    End Try
                                                    f.Close()
                                                End Sub))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A click on a check box, which turns it and raises its Click, as the user's click does.
    ''' </summary>
    Sub Click(ByVal box As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A value of the phone's registry, as "HKLM\key" or "HKCU\key", or Nothing.
    ''' </summary>
    Function Valor(ByVal clave As String, ByVal nombre As String) As Object
        Dim raiz As Microsoft.Win32.RegistryKey = If(clave.StartsWith("HKLM"), Microsoft.Win32.Registry.LocalMachine, Microsoft.Win32.Registry.CurrentUser)
        Using k As Microsoft.Win32.RegistryKey = raiz.OpenSubKey(clave.Substring(5))
            Return If(k Is Nothing, Nothing, k.GetValue(nombre))
        End Using
    End Function

    ''' <summary>
    ''' The lines the coredll stand-in recorded (CreateProcess, SetSystemTime).
    ''' </summary>
    Function Recorded() As String()
        Dim log As String = Environment.GetEnvironmentVariable("COREDLL_LOG")
        Return If(IO.File.Exists(log), IO.File.ReadAllLines(log), New String() {})
    End Function

    Sub Expect(ByVal cierto As Boolean, ByVal que As String)
        If Not cierto Then
            Throw New Exception("Expected: " & que)
        End If
    End Sub

    Sub Same(ByVal esperado As Object, ByVal visto As Object, ByVal que As String)
        If Not Object.Equals(esperado, visto) Then
            Throw New Exception(que & ": expected <" & CStr(esperado) & "> but was <" & CStr(visto) & ">")
        End If
    End Sub

End Module
