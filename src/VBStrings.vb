Option Strict Off
Option Explicit On
''' <summary>
''' VB6 string functions that the converted code still calls.
''' </summary>
Module VBStrings
    ''' <summary>
    ''' The length of s in bytes in the ANSI code page that the "A" API calls marshal strings to.
    ''' </summary>
    Public Function LenB(ByVal s As String) As Integer
        Return System.Text.Encoding.Default.GetByteCount(s)
    End Function
End Module
