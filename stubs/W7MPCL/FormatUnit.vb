' Stand-in for the maker's W7MPCL and W10MPCL libraries: byte counts as text. This one file is
' compiled into both stand-ins, each under its own root namespace.
Public Class FormatUnit
    Private Shared ReadOnly Units As String() = {"B", "KB", "MB", "GB", "TB", "PB"}

    ''' <summary>
    ''' The number (at most two decimals) and its unit, scaled by 1024 until below 1024, for example
    ''' 8589934592 gives {"8", "GB"} and 1536 gives {"1.5", "KB"}.
    ''' </summary>
    Public Shared Function FormatBytes(ByVal bytes As Double) As String()
        Dim unit As Integer = 0
        While Math.Abs(bytes) >= 1024 AndAlso unit < Units.Length - 1
            bytes /= 1024
            unit += 1
        End While
        Return {bytes.ToString("0.##"), Units(unit)}
    End Function

    ''' <summary>
    ''' The count in the unit given (B, KB, MB, GB, TB or PB), two decimals, for example
    ''' 17179869184 in GB gives "16.00 GB".
    ''' </summary>
    Public Shared Function GetFormatedGB(ByVal bytes As Double, Optional ByVal unit As String = "GB") As String
        Return (bytes / 1024 ^ Array.IndexOf(Units, unit.ToUpperInvariant)).ToString("0.00") & " " & unit
    End Function
End Class
