' Stand-in for System.Management and the winmgmts: moniker: reads WMI instances from the
' repository text file named by the WMI_REPOSITORY environment variable.
' This file holds the System.Management classes the program uses.
Imports System.Globalization

Namespace System.Management

    Public Class ManagementException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementScope
        Friend ReadOnly NamespacePath As String

        ''' <param name="path">A namespace such as "root\WMI" or "\\.\root\WMI"; Nothing means root\cimv2.</param>
        Public Sub New(path As String)
            NamespacePath = WmiRepository.NormalizeNamespace(path)
        End Sub
    End Class

    Public Class ObjectQuery
        Friend ReadOnly QueryText As String

        Public Sub New(queryText As String)
            Me.QueryText = queryText
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Public Property Scope As ManagementScope
        Public Property Query As ObjectQuery

        Public Sub New(queryText As String)
            Scope = New ManagementScope(Nothing)
            Query = New ObjectQuery(queryText)
        End Sub

        ''' <summary>Runs the query now against the repository file; throws ManagementException when it does not parse.</summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim query = WqlQuery.Parse(If(Me.Query Is Nothing, Nothing, Me.Query.QueryText))
            Dim instances = query.Execute(If(Scope Is Nothing, Nothing, Scope.NamespacePath))
            Return New ManagementObjectCollection(instances.Select(Function(instance) New ManagementObject(instance)).ToList())
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable(Of ManagementObject)

        Private ReadOnly _items As List(Of ManagementObject)

        Friend Sub New(items As List(Of ManagementObject))
            _items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetNonGenericEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ManagementObject
        Private ReadOnly _values As Dictionary(Of String, Object)

        Friend Sub New(values As Dictionary(Of String, Object))
            _values = values
        End Sub

        ''' <summary>The value of a property; Nothing when the instance lacks it.</summary>
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                ' A property the instance lacks gives Nothing here, unlike System.Management,
                ' where reading a property the class does not define throws ManagementException.
                Dim value As Object = Nothing
                _values.TryGetValue(If(propertyName, ""), value)
                Return value
            End Get
        End Property

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return New PropertyDataCollection(Me)
            End Get
        End Property
    End Class

    Public Class PropertyDataCollection
        Private ReadOnly _owner As ManagementObject

        Friend Sub New(owner As ManagementObject)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(propertyName As String) As PropertyData
            Get
                ' An unknown property name still gives a PropertyData here, with Nothing as its
                ' value, where System.Management throws ManagementException.
                Return New PropertyData(propertyName, _owner(propertyName))
            End Get
        End Property
    End Class

    Public Class PropertyData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        Friend Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public NotInheritable Class ManagementDateTimeConverter

        Private Sub New()
        End Sub

        ''' <summary>Reads a DMTF date "yyyymmddHHMMSS.mmmmmmsUUU" (UUU: minutes from UTC) as local time.</summary>
        Public Shared Function ToDateTime(dmtfDate As String) As DateTime
            If dmtfDate Is Nothing OrElse dmtfDate.Length <> 25 OrElse dmtfDate(14) <> "."c OrElse
               (dmtfDate(21) <> "+"c AndAlso dmtfDate(21) <> "-"c) Then
                Throw New ArgumentOutOfRangeException(NameOf(dmtfDate))
            End If
            Dim field = Function(start As Integer, length As Integer, lowest As Integer) As Integer
                            Dim text = dmtfDate.Substring(start, length)
                            If text.All(Function(c) c = "*"c) Then Return lowest
                            If Not text.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then Throw New ArgumentOutOfRangeException(NameOf(dmtfDate))
                            Return Integer.Parse(text, CultureInfo.InvariantCulture)
                        End Function
            Dim offsetMinutes = field(22, 3, 0) * If(dmtfDate(21) = "-"c, -1, 1)
            Try
                Dim written As New DateTime(field(0, 4, 1), field(4, 2, 1), field(6, 2, 1), field(8, 2, 0), field(10, 2, 0), field(12, 2, 0))
                Dim utc = written.AddTicks(field(15, 6, 0) * 10L).AddMinutes(-offsetMinutes)
                Return DateTime.SpecifyKind(utc, DateTimeKind.Utc).ToLocalTime()
            Catch ex As ArgumentException
                Throw New ArgumentOutOfRangeException(NameOf(dmtfDate), ex.Message)
            End Try
        End Function
    End Class

End Namespace
