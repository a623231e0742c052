Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' window work on one STA thread, as the program runs its own.
''' </summary>
Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each item As Action In Work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Sub Run(ByVal action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' While action runs, each modal window that opens (a dialog or a message box) is handed once
    ''' to answer, which reads it and closes it. Returns the windows in the order they opened.
    ''' </summary>
    Public Function WithModalWindows(ByVal action As Action, ByVal answer As Action(Of Form)) As List(Of Form)
        Dim handled As New List(Of Form)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim waiting As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(w) w.Modal AndAlso w.Visible AndAlso Not handled.Contains(w)).ToList()
                                       ' A message box opened from another window's Load is answered first.
                                       Dim boxes As List(Of Form) = waiting.Where(Function(w) w.GetType.Name = "MessageBoxForm").ToList()
                                       For Each window As Form In If(boxes.Count > 0, boxes, waiting)
                                           handled.Add(window)
                                           answer(window)
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return handled
    End Function

    ''' <summary>
    ''' The text a message box shows (Mono's message box keeps it in a field of its own).
    ''' </summary>
    Public Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    Public Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim prop As PropertyInfo = target.GetType.GetProperty(name, flags)
        If prop IsNot Nothing Then Return prop.GetValue(target)
        Return target.GetType.GetField(name, flags).GetValue(target)
    End Function

    ''' <summary>
    ''' Calls a form's event handler as the form would.
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal handler As String, ByVal e As EventArgs)
        Try
            target.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, {target, e})
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub
End Module

''' <summary>
''' The test machine: the WMI repository, the registry folder and the stand-in programs.
''' </summary>
Public Module Machine
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))

    ''' <summary>
    ''' Points the WMI stand-in at tests/Data/name, or at a file holding the text given.
    ''' </summary>
    Public Sub UseWmi(ByVal name As String, Optional ByVal text As String = Nothing)
        Dim file As String = Path.Combine(Root, "tests", "Data", name)
        If text IsNot Nothing Then
            file = Path.Combine(Path.GetTempPath, name)
            IO.File.WriteAllText(file, text)
        End If
        Environment.SetEnvironmentVariable("WMI_REPOSITORY", file)
    End Sub

    ''' <summary>
    ''' Puts the slmgr.vbs stand-in on PATH, as the start command does.
    ''' </summary>
    Public Sub PutSlmgrOnPath()
        Dim folder As String = Path.Combine(Root, "stubs", "slmgr")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(folder) Then
            Environment.SetEnvironmentVariable("PATH", folder & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    Public Function StandIn(ByVal project As String) As String
        Return Path.Combine(Root, "stubs", project, "bin", "Debug", "net48", project & ".exe")
    End Function
End Module

''' <summary>
''' The main window, created as the program creates it and never shown: its Load would end the
''' process at the licence check. Its handlers are called as the form calls them.
''' </summary>
Public Class MainWindow
    Public ReadOnly Form As New SystemInfo.frmMain

    Public ReadOnly Property Details As TreeView
        Get
            Return CType(Member(Form, "tvDetails"), TreeView)
        End Get
    End Property

    Public Sub SelectCategory(ByVal tag As String)
        Dim kinds As TreeView = CType(Member(Form, "tvKind"), TreeView)
        Dim node As TreeNode = AllNodes(kinds.Nodes).First(Function(n) CStr(n.Tag) = tag)
        kinds.SelectedNode = node
        Raise(Form, "tvKind_AfterSelect", New TreeViewEventArgs(node))
    End Sub

    ''' <summary>
    ''' Each node of the details tree as a line, indented two spaces a level.
    ''' </summary>
    Public Function Lines() As List(Of String)
        Return AllNodes(Details.Nodes).Select(Function(n) New String(" "c, 2 * n.Level) & n.Text).ToList()
    End Function

    Public Shared Function AllNodes(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function
End Class
