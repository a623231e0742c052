' Stand-in for System.Management and the winmgmts: moniker: reads WMI instances from the
' repository text file named by the WMI_REPOSITORY environment variable.
' This file reads that repository file (it is read again at each query).
Imports System.Globalization
Imports System.Text

Namespace System.Management

    Friend Module WmiRepository
        Public Const DefaultNamespace As String = "root\cimv2"

        ''' <summary>Turns "\\.\root\WMI", "//./root/cimv2", "/root/cimv2" or Nothing into "root\WMI" style.</summary>
        Public Function NormalizeNamespace(path As String) As String
            If String.IsNullOrWhiteSpace(path) Then Return DefaultNamespace
            Dim result = path.Trim().Replace("/"c, "\"c)
            If result.StartsWith("\\") Then
                Dim slash = result.IndexOf("\"c, 2)
                result = If(slash < 0, "", result.Substring(slash + 1))
            End If
            result = result.Trim("\"c)
            Return If(result = "", DefaultNamespace, result)
        End Function

        ''' <summary>The instances (property name to value) of one class in one namespace, read now from the repository file.</summary>
        Public Function Load(namespacePath As String, className As String) As List(Of Dictionary(Of String, Object))
            Dim result As New List(Of Dictionary(Of String, Object))
            Dim fileName = Environment.GetEnvironmentVariable("WMI_REPOSITORY")
            ' An unset or missing repository file gives no instances, so every query comes back
            ' empty, as does a namespace or class the file does not name; real WMI throws
            ' ManagementException for an unknown namespace or class.
            If String.IsNullOrEmpty(fileName) OrElse Not IO.File.Exists(fileName) Then Return result
            Dim current As Dictionary(Of String, Object) = Nothing
            For Each rawLine In IO.File.ReadAllLines(fileName, Encoding.UTF8)
                Dim line = rawLine.Trim()
                If line = "" OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    Dim header = line.Substring(1, line.Length - 2).Trim()
                    Dim colon = header.LastIndexOf(":"c)
                    Dim ns = If(colon < 0, DefaultNamespace, NormalizeNamespace(header.Substring(0, colon)))
                    Dim cls = header.Substring(colon + 1).Trim()
                    current = Nothing
                    If String.Equals(ns, NormalizeNamespace(namespacePath), StringComparison.OrdinalIgnoreCase) AndAlso
                       String.Equals(cls, className, StringComparison.OrdinalIgnoreCase) Then
                        current = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                        result.Add(current)
                    End If
                ElseIf current IsNot Nothing AndAlso line.Contains("=") Then
                    Dim equals = line.IndexOf("="c)
                    current(line.Substring(0, equals).Trim()) = ParseValue(line.Substring(equals + 1).Trim())
                End If
            Next
            Return result
        End Function

        Private Function ParseValue(text As String) As Object
            If text = "" Then Return Nothing
            If text.StartsWith("Byte{", StringComparison.OrdinalIgnoreCase) AndAlso text.EndsWith("}") Then
                Return SplitList(text.Substring(5, text.Length - 6)).Select(Function(item) Byte.Parse(item, CultureInfo.InvariantCulture)).ToArray()
            End If
            If text.StartsWith("{") AndAlso text.EndsWith("}") Then
                Dim items = SplitList(text.Substring(1, text.Length - 2)).Select(AddressOf ParseScalar).ToArray()
                If items.All(Function(item) TypeOf item Is Integer) Then Return items.Cast(Of Integer)().ToArray()
                If items.All(Function(item) TypeOf item Is Integer OrElse TypeOf item Is Long) Then Return items.Select(Function(item) CLng(item)).ToArray()
                If items.All(Function(item) TypeOf item Is String) Then Return items.Cast(Of String)().ToArray()
                Return items
            End If
            Return ParseScalar(text)
        End Function

        Private Function ParseScalar(text As String) As Object
            If text.Length >= 2 AndAlso text.StartsWith("""") AndAlso text.EndsWith("""") Then
                Return text.Substring(1, text.Length - 2).Replace("""""", """")
            End If
            Dim flag As Boolean, int32 As Integer, int64 As Long
            If Boolean.TryParse(text, flag) Then Return flag
            If Integer.TryParse(text, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, int32) Then Return int32
            If Long.TryParse(text, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, int64) Then Return int64
            Return text
        End Function

        ''' <summary>Splits "a, "b,c", d" at the commas that are outside double quotes.</summary>
        Private Function SplitList(text As String) As List(Of String)
            Dim items As New List(Of String)
            If text.Trim() = "" Then Return items
            Dim start = 0, quoted = False
            For i = 0 To text.Length
                If i = text.Length OrElse (text(i) = ","c AndAlso Not quoted) Then
                    items.Add(text.Substring(start, i - start).Trim())
                    start = i + 1
                ElseIf text(i) = """"c Then
                    quoted = Not quoted
                End If
            Next
            Return items
        End Function
    End Module

End Namespace
