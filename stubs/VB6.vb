' Stand-in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not on this
' machine): VB6.Format of a date with VB6's tokens y, m, d, h, n, s in either case, "m" after an
' hour token being minutes, e.g. "YYYYMMDDhhmmss" gives 14 digits with a 24-hour clock.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Dim dtm As Date = CDate(Expression)
            Dim sb As New System.Text.StringBuilder
            Dim blnAfterHour As Boolean = False
            Dim i As Integer = 0
            Do While i < Style.Length
                Dim c As Char = Char.ToLower(Style(i))
                Dim n As Integer = 1
                Do While i + n < Style.Length AndAlso Char.ToLower(Style(i + n)) = c
                    n += 1
                Loop
                Dim strNet As String = Nothing
                Select Case c
                    Case "y"c : strNet = If(n > 2, "yyyy", "yy")
                    Case "m"c : strNet = If(blnAfterHour, "m", "M")
                    Case "n"c : strNet = "m"
                    Case "d"c : strNet = "d"
                    Case "h"c : strNet = "H"
                    Case "s"c : strNet = "s"
                End Select
                If strNet Is Nothing Then
                    sb.Append(Style, i, n)
                Else
                    If strNet.Length = 1 Then strNet = If(n > 1, strNet & strNet, "%" & strNet)
                    sb.Append(dtm.ToString(strNet, Globalization.CultureInfo.InvariantCulture))
                    blnAfterHour = (c = "h"c)
                End If
                i += n
            Loop
            Return sb.ToString()
        End Function
    End Module
End Namespace
