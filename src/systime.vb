''' <summary>
''' The phone's clock. ponHora fills a SYSTEMTIME in UTC and sets it with coredll's SetSystemTime.
''' </summary>
Module systime

    Public Structure SYSTEMTIME
        Public wYear As UInt16
        Public wMonth As UInt16
        Public wDayOfWeek As UInt16
        Public wDay As UInt16
        Public wHour As UInt16
        Public wMinute As UInt16
        Public wSecond As UInt16
        Public wMilliseconds As UInt16
    End Structure

    <System.Runtime.InteropServices.DllImport("coredll.dll")> _
    Public Function SetSystemTime(ByRef lpSystemTime As SYSTEMTIME) As Boolean
    End Function

End Module
