' Stand-in for the phone's DeviceConfigLib: the phone applies wap-provisioning documents itself.
' This one applies the Registry characteristic of a document to this machine's registry (Mono
' keeps it in files): parm sets a value (datatype integer or string), noparm deletes a value and
' nocharacteristic deletes a key. A document it cannot apply throws, as a locked phone does.
Imports System.Xml
Imports Microsoft.Win32

Namespace DeviceConfigLib

    Public Class ConfigWrapper

        Public Sub ProcessXml(ByVal xml As String)
            Dim doc As New XmlDocument
            doc.LoadXml(xml)
            For Each clave As XmlElement In doc.SelectNodes("/wap-provisioningdoc/characteristic[@type='Registry']/*")
                Dim ruta As String = clave.GetAttribute("type")
                Dim raiz As RegistryKey
                If ruta.StartsWith("HKLM\") Then
                    raiz = Registry.LocalMachine
                ElseIf ruta.StartsWith("HKCU\") Then
                    raiz = Registry.CurrentUser
                Else
                    Throw New ArgumentException("Unknown registry root in " & ruta)
                End If
                ruta = ruta.Substring(5)
                If clave.Name = "nocharacteristic" Then
                    raiz.DeleteSubKeyTree(ruta, False)
                Else
                    Using k As RegistryKey = raiz.CreateSubKey(ruta)
                        For Each parm As XmlElement In clave.SelectNodes("parm|noparm")
                            Dim nombre As String = parm.GetAttribute("name")
                            If parm.Name = "noparm" Then
                                k.DeleteValue(nombre, False)
                            ElseIf parm.GetAttribute("datatype") = "integer" Then
                                k.SetValue(nombre, Integer.Parse(parm.GetAttribute("value")))
                            Else
                                k.SetValue(nombre, parm.GetAttribute("value"))
                            End If
                        Next
                    End Using
                End If
            Next
        End Sub

    End Class

End Namespace
