' Stand-in for System.Management and the winmgmts: moniker: reads WMI instances from the
' repository text file named by the WMI_REPOSITORY environment variable.
' This file serves GetObject("winmgmts:...").ExecQuery(wql) with late-bound result objects.
Imports System.Dynamic
Imports System.Management
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>Found before Microsoft.VisualBasic's GetObject by the program's unqualified calls.</summary>
Public Module WinMgmtsMoniker

    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Const Prefix As String = "winmgmts:"
        If PathName IsNot Nothing AndAlso PathName.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then
            Dim path = PathName.Substring(Prefix.Length)
            If path.StartsWith("{") AndAlso path.Contains("}") Then path = path.Substring(path.IndexOf("}"c) + 1)
            Return New WbemServices(path.TrimStart("!"c))
        End If
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module

Namespace System.Management

    ''' <summary>What GetObject("winmgmts:...") returns: one namespace to query.</summary>
    Friend NotInheritable Class WbemServices
        Private ReadOnly _namespacePath As String

        Public Sub New(path As String)
            _namespacePath = WmiRepository.NormalizeNamespace(path)
        End Sub

        ''' <summary>Runs the query now; the result may be enumerated any number of times.</summary>
        Public Function ExecQuery(wql As String) As Object
            Return WqlQuery.Parse(wql).Execute(_namespacePath).Select(Function(values) CObj(New WbemObject(values))).ToList().AsReadOnly()
        End Function
    End Class

    ''' <summary>One result instance; objItem.Name reads a property (Nothing when absent), objItem.Arr(i) indexes it.</summary>
    Friend NotInheritable Class WbemObject
        Inherits DynamicObject

        Private ReadOnly _values As Dictionary(Of String, Object)

        Public Sub New(values As Dictionary(Of String, Object))
            _values = values
        End Sub

        Private Function Lookup(name As String) As Object
            Dim value As Object = Nothing
            _values.TryGetValue(name, value)
            Return value
        End Function

        Public Overrides Function TryGetMember(binder As GetMemberBinder, ByRef result As Object) As Boolean
            result = Lookup(binder.Name)
            Return True
        End Function

        Public Overrides Function TryInvokeMember(binder As InvokeMemberBinder, args() As Object, ByRef result As Object) As Boolean
            result = Lookup(binder.Name)
            If args.Length > 0 Then result = NewLateBinding.LateIndexGet(result, args, Nothing)
            Return True
        End Function

        Public Overrides Function GetDynamicMemberNames() As IEnumerable(Of String)
            Return _values.Keys
        End Function
    End Class

End Namespace
