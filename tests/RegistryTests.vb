''' <summary>
''' Checks the registry helpers on keys and values that are absent or empty. The string and listing
''' readers give Nothing and both existence checks give False, while GetInt and DeleteValue throw
''' and SetInt makes a missing key.
''' </summary>
Module RegistryTests

    Public Sub MissingKeysAndValuesReadAsTheCallersExpect()
        Const Clave As String = "Software\Nothing Here"
        Expect(GetString(RootKey.CurrentUser, Clave, "x") Is Nothing, "GetString of a missing key")
        Expect(GetStringMulti(RootKey.LocalMachine, "Loader", "x") Is Nothing, "GetStringMulti of a missing value")
        Expect(ListValues(RootKey.CurrentUser, Clave) Is Nothing, "ListValues of a missing key")
        ' A key that exists but holds no values gives an empty array rather than Nothing, so
        ' callers can tell an empty key from a missing one.
        Same(0, ListValues(RootKey.LocalMachine, "SOFTWARE\Microsoft\RIL\OperatorNames").Length, "ListValues of an empty key")
        Expect(Not ExisteClave(RootKey.CurrentUser, Clave) And Not ExisteValor(RootKey.CurrentUser, Clave, "x"), "nothing exists")
        Dim lanzo As Boolean = False
        Try
            GetInt(RootKey.LocalMachine, "Ident", "x")
        Catch ex As Exception
            lanzo = True
        End Try
        Expect(lanzo, "GetInt of a missing value throws")
        lanzo = False
        Try
            DeleteValue(RootKey.LocalMachine, "Ident", "x")
        Catch ex As Exception
            lanzo = True
        End Try
        Expect(lanzo, "DeleteValue of a missing value throws")
        ' This writes to the same missing key used at the start of the test, so the reads below
        ' show that SetInt created the key.
        SetInt(RootKey.CurrentUser, Clave, "n", 5)
        Same(5, GetInt(RootKey.CurrentUser, Clave, "n"), "SetInt creates the key")
        Same("n", ListValues(RootKey.CurrentUser, Clave)(0).nombre, "ListValues names")
    End Sub

End Module
