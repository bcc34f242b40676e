Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

''' <summary>
''' Runs each test (a public method of a module whose name ends in "Tests") in a process of its own,
''' on its own copy of the stand-in phone, and closes with "N passed, N failed".
''' </summary>
Module Runner

    Function Main(ByVal args As String()) As Integer
        If args.Length = 1 Then
            Return RunOne(args(0))
        End If
        Dim exe As String = Assembly.GetExecutingAssembly().Location
        Dim seed As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(exe), "../../../../stubs/phone"))
        Dim passed, failed As Integer
        For Each test As String In TestNames()
            Dim phone As String = Path.Combine(Path.GetTempPath(), "tweaks2k2-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(phone, ".mono"))
            Process.Start("cp", "-r """ & seed & "/registry"" """ & phone & "/.mono/""").WaitForExit()
            Process.Start("cp", "-r """ & seed & "/Windows"" """ & phone & "/""").WaitForExit()
            Dim info As New ProcessStartInfo("mono", "--debug """ & exe & """ " & test)
            info.UseShellExecute = False
            ' The phone has no current folder: its relative paths start at the root.
            info.WorkingDirectory = "/"
            info.EnvironmentVariables("HOME") = phone
            info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(phone, ".mono/registry")
            info.EnvironmentVariables("PHONE_ROOT") = phone
            info.EnvironmentVariables("COREDLL_LOG") = Path.Combine(phone, "coredll.log")
            info.EnvironmentVariables("MONO_IOMAP") = "all"
            ' Five and a half hours off UTC, so that a local-time round trip that goes wrong shows.
            info.EnvironmentVariables("TZ") = "Asia/Kolkata"
            Using p As Process = Process.Start(info)
                If Not p.WaitForExit(60000) Then
                    p.Kill()
                End If
                If p.HasExited AndAlso p.ExitCode = 0 Then
                    passed += 1
                    Console.WriteLine("ok   " & test)
                Else
                    failed += 1
                    Console.WriteLine("FAIL " & test)
                End If
            End Using
            Directory.Delete(phone, True)
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    Private Function TestNames() As List(Of String)
        Dim names As New List(Of String)
        For Each t As Type In Assembly.GetExecutingAssembly().GetTypes()
            If t.Name.EndsWith("Tests") Then
                For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                    names.Add(t.Name & "." & m.Name)
                Next
            End If
        Next
        Return names
    End Function

    Private Function RunOne(ByVal test As String) As Integer
        Dim partes As String() = test.Split("."c)
        Dim metodo As MethodInfo = Assembly.GetExecutingAssembly().GetType("Tests." & partes(0)).GetMethod(partes(1))
        Phone.Watch()
        Try
            metodo.Invoke(Nothing, Nothing)
            Return 0
        Catch ex As TargetInvocationException
            Console.WriteLine(test & ": " & ex.InnerException.ToString())
            Return 1
        End Try
    End Function

End Module
