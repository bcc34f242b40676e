Namespace Global.RtScr.Microsoft.Win32

    ''' <summary>
    ''' The program's registry access, on Microsoft.Win32.Registry. A missing key or value reads as
    ''' Nothing from GetString, GetStringMulti and ListValues, and makes GetInt throw; DeleteValue
    ''' throws when the value is not there. The Set members create the key when it is missing.
    ''' </summary>
    Public Module Registry

        Public Enum RootKey
            CurrentUser
            LocalMachine
        End Enum

        Public Structure valor_registro
            Public nombre As String
        End Structure

        Private Function Raiz(ByVal root As RootKey) As Global.Microsoft.Win32.RegistryKey
            If root = RootKey.LocalMachine Then
                Return Global.Microsoft.Win32.Registry.LocalMachine
            End If
            Return Global.Microsoft.Win32.Registry.CurrentUser
        End Function

        Private Function Lee(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String) As Object
            Using k As Global.Microsoft.Win32.RegistryKey = Raiz(root).OpenSubKey(clave)
                If k Is Nothing Then
                    Return Nothing
                End If
                Return k.GetValue(nombre)
            End Using
        End Function

        Private Sub Escribe(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String, ByVal valor As Object)
            Using k As Global.Microsoft.Win32.RegistryKey = Raiz(root).CreateSubKey(clave)
                k.SetValue(nombre, valor)
            End Using
        End Sub

        Public Function ExisteClave(ByVal root As RootKey, ByVal clave As String) As Boolean
            Using k As Global.Microsoft.Win32.RegistryKey = Raiz(root).OpenSubKey(clave)
                Return k IsNot Nothing
            End Using
        End Function

        Public Function ExisteValor(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String) As Boolean
            Return Lee(root, clave, nombre) IsNot Nothing
        End Function

        Public Function GetString(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String) As String
            Return Lee(root, clave, nombre)
        End Function

        Public Function GetInt(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String) As Integer
            Dim valor As Object = Lee(root, clave, nombre)
            If valor Is Nothing Then
                Throw New ArgumentException("No value " & nombre & " under " & clave)
            End If
            Return valor
        End Function

        Public Function GetStringMulti(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String) As String()
            Return Lee(root, clave, nombre)
        End Function

        Public Sub SetString(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String, ByVal valor As String)
            Escribe(root, clave, nombre, valor)
        End Sub

        Public Sub SetInt(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String, ByVal valor As Integer)
            Escribe(root, clave, nombre, valor)
        End Sub

        Public Sub SetStringMulti(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String, ByVal valor As String())
            Escribe(root, clave, nombre, valor)
        End Sub

        Public Sub DeleteValue(ByVal root As RootKey, ByVal clave As String, ByVal nombre As String)
            Using k As Global.Microsoft.Win32.RegistryKey = Raiz(root).OpenSubKey(clave, True)
                k.DeleteValue(nombre)
            End Using
        End Sub

        ''' <summary>
        ''' The names of the values under the key, or Nothing when the key is missing.
        ''' </summary>
        Public Function ListValues(ByVal root As RootKey, ByVal clave As String) As valor_registro()
            Using k As Global.Microsoft.Win32.RegistryKey = Raiz(root).OpenSubKey(clave)
                If k Is Nothing Then
                    Return Nothing
                End If
                Dim nombres As String() = k.GetValueNames()
                Dim res(nombres.Length - 1) As valor_registro
                For i As Integer = 0 To nombres.Length - 1
                    res(i).nombre = nombres(i)
                Next
                Return res
            End Using
        End Function

    End Module

End Namespace
