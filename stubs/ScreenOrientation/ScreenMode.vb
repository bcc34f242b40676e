' Stand-in for the phone's display library: there is no phone screen to turn here, so ChangeMode
' only records the orientation asked for in Current.
Namespace ScreenOrientation

    Public Enum Orientation
        Angle0 = 0
    End Enum

    Public Class ScreenMode

        Public Shared Current As Nullable(Of Orientation)

        Public Sub ChangeMode(ByVal modo As Orientation)
            Current = modo
        End Sub

    End Class

End Namespace
