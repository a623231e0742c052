' Stand-in for System.Management and the winmgmts: moniker: reads WMI instances from the
' repository text file named by the WMI_REPOSITORY environment variable.
' This file parses and evaluates WQL: SELECT * | a, b FROM Class [WHERE p op literal [AND ...]].
Imports System.Globalization
Imports System.Text

Namespace System.Management

    ''' <summary>
    ''' Parses a WQL string and runs it against the instances that WmiRepository loads for one
    ''' namespace. Parse works in order: it splits the text into word, text, number and symbol
    ''' tokens, then reads SELECT, the selected names or *, FROM and the class, and then the
    ''' conditions. Execute keeps each instance that meets every condition and, unless the query is
    ''' SELECT *, copies only the selected properties that the instance has. The grammar knows only
    ''' = and &lt;&gt; (also written !=) joined by AND; unlike real WQL, it has no OR, NOT, LIKE, IS
    ''' NULL or ordering tests such as &lt; and &gt;.
    ''' </summary>
    Friend NotInheritable Class WqlQuery

        Private Enum TokenKind
            Word
            Text
            Number
            Symbol
        End Enum

        Private NotInheritable Class Token
            Public Kind As TokenKind
            Public Value As Object
            Public Function IsWord(word As String) As Boolean
                Return Kind = TokenKind.Word AndAlso String.Equals(CStr(Value), word, StringComparison.OrdinalIgnoreCase)
            End Function
        End Class

        ''' <summary>One "property op literal" test; a property that is Nothing never passes.</summary>
        Private NotInheritable Class Condition
            Public PropertyName As String
            Public IsEqual As Boolean
            Public Literal As Object

            Public Function IsMetBy(instance As Dictionary(Of String, Object)) As Boolean
                Dim value As Object = Nothing
                If Not instance.TryGetValue(PropertyName, value) OrElse value Is Nothing OrElse TypeOf value Is Array Then Return False
                Dim equal As Boolean
                Try
                    If TypeOf Literal Is String Then
                        equal = String.Equals(Convert.ToString(value, CultureInfo.InvariantCulture), CStr(Literal), StringComparison.OrdinalIgnoreCase)
                    ElseIf TypeOf Literal Is Boolean Then
                        equal = Convert.ToBoolean(value, CultureInfo.InvariantCulture) = CBool(Literal)
                    Else
                        equal = Convert.ToDecimal(value, CultureInfo.InvariantCulture) = CLng(Literal)
                    End If
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                    Return False
                End Try
                Return equal = IsEqual
            End Function
        End Class

        Private ReadOnly _tokens As New List(Of Token)
        Private _position As Integer
        Private _className As String
        Private _selected As List(Of String)   ' Nothing means SELECT *
        Private ReadOnly _conditions As New List(Of Condition)

        Private Sub New()
        End Sub

        Public Shared Function Parse(text As String) As WqlQuery
            If String.IsNullOrWhiteSpace(text) Then Throw New ManagementException("Invalid query: the query is empty.")
            Dim query As New WqlQuery()
            query.Tokenize(text)
            query.ExpectWord("SELECT")
            If query.TakeSymbol("*") Then
                query._selected = Nothing
            Else
                query._selected = New List(Of String)
                Do
                    query._selected.Add(query.ExpectName())
                Loop While query.TakeSymbol(",")
            End If
            query.ExpectWord("FROM")
            query._className = query.ExpectName()
            If query._position < query._tokens.Count Then
                query.ExpectWord("WHERE")
                Do
                    Dim test As New Condition With {.PropertyName = query.ExpectName()}
                    If query.TakeSymbol("=") Then
                        test.IsEqual = True
                    ElseIf Not query.TakeSymbol("<>") Then
                        Throw New ManagementException("Invalid query: expected = or <>.")
                    End If
                    test.Literal = query.ExpectLiteral()
                    query._conditions.Add(test)
                Loop While query.TakeWord("AND")
            End If
            If query._position < query._tokens.Count Then Throw New ManagementException("Invalid query: unexpected text at the end.")
            Return query
        End Function

        ''' <summary>The matching instances of the namespace, holding only the selected properties.</summary>
        Public Function Execute(namespacePath As String) As List(Of Dictionary(Of String, Object))
            Dim result As New List(Of Dictionary(Of String, Object))
            For Each instance In WmiRepository.Load(namespacePath, _className)
                If Not _conditions.All(Function(test) test.IsMetBy(instance)) Then Continue For
                If _selected IsNot Nothing Then
                    Dim projected As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For Each name In _selected
                        If instance.ContainsKey(name) Then projected(name) = instance(name)
                    Next
                    instance = projected
                End If
                result.Add(instance)
            Next
            Return result
        End Function

        Private Sub Tokenize(text As String)
            Dim i = 0
            While i < text.Length
                Dim c = text(i)
                Dim start = i
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    While i < text.Length AndAlso (Char.IsLetterOrDigit(text(i)) OrElse text(i) = "_"c)
                        i += 1
                    End While
                    _tokens.Add(New Token With {.Kind = TokenKind.Word, .Value = text.Substring(start, i - start)})
                ElseIf IsAsciiDigit(c) OrElse (c = "-"c AndAlso i + 1 < text.Length AndAlso IsAsciiDigit(text(i + 1))) Then
                    i += 1
                    While i < text.Length AndAlso IsAsciiDigit(text(i))
                        i += 1
                    End While
                    Dim number As Long
                    If Not Long.TryParse(text.Substring(start, i - start), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, number) Then
                        Throw New ManagementException("Invalid query: bad number.")
                    End If
                    _tokens.Add(New Token With {.Kind = TokenKind.Number, .Value = number})
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim value As New StringBuilder()
                    i += 1
                    While i < text.Length AndAlso text(i) <> c
                        If text(i) = "\"c AndAlso i + 1 < text.Length Then i += 1
                        value.Append(text(i))
                        i += 1
                    End While
                    If i >= text.Length Then Throw New ManagementException("Invalid query: unterminated string.")
                    i += 1
                    _tokens.Add(New Token With {.Kind = TokenKind.Text, .Value = value.ToString()})
                ElseIf String.CompareOrdinal(text, i, "<>", 0, 2) = 0 OrElse String.CompareOrdinal(text, i, "!=", 0, 2) = 0 Then
                    i += 2
                    _tokens.Add(New Token With {.Kind = TokenKind.Symbol, .Value = "<>"})
                ElseIf c = "="c OrElse c = "*"c OrElse c = ","c Then
                    i += 1
                    _tokens.Add(New Token With {.Kind = TokenKind.Symbol, .Value = CStr(c)})
                Else
                    Throw New ManagementException("Invalid query: unexpected character '" & c & "'.")
                End If
            End While
        End Sub

        Private Shared Function IsAsciiDigit(c As Char) As Boolean
            Return c >= "0"c AndAlso c <= "9"c
        End Function

        Private Function Peek() As Token
            Return If(_position < _tokens.Count, _tokens(_position), New Token With {.Kind = TokenKind.Symbol, .Value = ""})
        End Function

        Private Function TakeSymbol(symbol As String) As Boolean
            If Peek().Kind <> TokenKind.Symbol OrElse CStr(Peek().Value) <> symbol Then Return False
            _position += 1
            Return True
        End Function

        Private Function TakeWord(word As String) As Boolean
            If Not Peek().IsWord(word) Then Return False
            _position += 1
            Return True
        End Function

        Private Sub ExpectWord(word As String)
            If Not TakeWord(word) Then Throw New ManagementException("Invalid query: expected " & word & ".")
        End Sub

        Private Function ExpectName() As String
            Dim token = Peek()
            If token.Kind <> TokenKind.Word Then Throw New ManagementException("Invalid query: expected a name.")
            _position += 1
            Return CStr(token.Value)
        End Function

        Private Function ExpectLiteral() As Object
            Dim token = Peek()
            _position += 1
            If token.Kind = TokenKind.Text OrElse token.Kind = TokenKind.Number Then Return token.Value
            If token.IsWord("True") Then Return True
            If token.IsWord("False") Then Return False
            Throw New ManagementException("Invalid query: expected a literal.")
        End Function
    End Class

End Namespace
