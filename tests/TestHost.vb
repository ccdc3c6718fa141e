Imports System.Reflection

''' <summary>
''' The host's part in the tests: a stand-in kernel whose projects folder and registry base are
''' new for each test, and a user who acts in modal dialogs, one step at a time.
''' </summary>
Public Class TestHost
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "lmtest-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Kernel As New LMHypKernelWrp10.CLMKernel() With {.RegKeyBase = "Software\LMHostStandIn\Test\" & Guid.NewGuid().ToString("N") & "\"}
    ' The texts of the message boxes that the user answered, in order.
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly m_dialogs As New List(Of Form)

    Public Sub New()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Kernel.RegKeyBase & "Environnement").Close()
        Directory.CreateDirectory(ProjectsFolder)
        Kernel.SetOpenFileInitialDirectory("Path_Projects", ProjectsFolder & "\")
        Kernel.ApplicationData("StyleLibrary") = Path.Combine(Path.GetDirectoryName(GetType(TestHost).Assembly.Location), "StyleLibrary")
        Kernel.ApplicationData("ProjectDirectory") = "Projects"
    End Sub

    Public ReadOnly Property ProjectsFolder As String
        Get
            Return Path.Combine(Folder, "Projects")
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Mono's engine-less browser is switched off when the last one is disposed, whichever
        ' thread finalizes it: the dialogs of this test are done with before the next test.
        For Each dialog As Form In m_dialogs
            dialog.Dispose()
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Kernel.RegKeyBase, False)
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Shows the dialog modally and, once it is up, takes the steps in turn. A step is a Sub, or a
    ''' Function that answers whether it is done, asked again until it answers True. A message box is answered
    ''' before the next step; 20 s without a step done closes the dialog on top.
    ''' </summary>
    Public Function Run(ByVal dialog As Form, ByVal ParamArray steps As [Delegate]()) As DialogResult
        m_dialogs.Add(dialog)
        Dim nextStep As Integer = 0
        Dim deadline As Integer = Environment.TickCount + 20000
        Dim running As Boolean = True
        ' Mono does not tick a timer again while its Tick runs a modal dialog: each tick is a new
        ' one-shot timer, made before the step, so that the steps go on in that dialog.
        Dim schedule As Action = Nothing
        schedule =
            Sub()
                Dim timer As New Timer With {.Interval = 30}
                AddHandler timer.Tick,
                    Sub()
                        timer.Dispose()
                        If Not running Then Return
                        schedule()
                        TakeStep(steps, nextStep, deadline)
                    End Sub
                timer.Start()
            End Sub
        schedule()
        ' As on the host program's UI thread, work posted back (downloads, callbacks) runs here.
        Dim previous = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New DialogContext(dialog))
        Try
            Return dialog.ShowDialog()
        Finally
            running = False
            Threading.SynchronizationContext.SetSynchronizationContext(previous)
        End Try
    End Function

    Private Sub TakeStep(ByVal steps As [Delegate](), ByRef nextStep As Integer, ByRef deadline As Integer)
        Dim box As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
        If box IsNot Nothing Then
            If box.Visible Then
                Messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                box.Close()
            End If
        ElseIf Environment.TickCount > deadline Then
            Application.OpenForms.Cast(Of Form).Last().Close()
        ElseIf nextStep < steps.Length Then
            Dim current As [Delegate] = steps(nextStep)
            Try
                If current.Method.ReturnType IsNot GetType(Boolean) Then
                    nextStep += 1
                    current.DynamicInvoke()
                ElseIf current.DynamicInvoke() Then
                    nextStep += 1
                Else
                    Return
                End If
            Catch ex As TargetInvocationException
                Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
            deadline = Environment.TickCount + 20000
        End If
    End Sub

    ' Mono's WindowsFormsSynchronizationContext posts to the first thread that used it, and the
    ' tests may run on several threads: this one posts to the thread that shows the dialog.
    Private Class DialogContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly m_dialog As Form

        Public Sub New(ByVal dialog As Form)
            m_dialog = dialog
        End Sub

        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            m_dialog.BeginInvoke(d, state)
        End Sub

        Public Overrides Sub Send(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            m_dialog.Invoke(d, state)
        End Sub

        Public Overrides Function CreateCopy() As Threading.SynchronizationContext
            Return Me
        End Function
    End Class

    ''' <summary>
    ''' The dialog of that type that is open on top.
    ''' </summary>
    Public Shared Function Top(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>
    ''' A press of the mouse's left button on the control, as a click begins.
    ''' </summary>
    Public Shared Sub Press(ByVal target As Control)
        Raise(target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>
    ''' A key pressed in the dialog, which it takes as a dialog key (Enter, Escape).
    ''' </summary>
    Public Shared Sub Key(ByVal dialog As Form, ByVal keyData As Keys)
        GetType(Form).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, New Object() {keyData})
    End Sub

    ''' <summary>
    ''' Raises an event of the control through its protected On... method.
    ''' </summary>
    Public Shared Sub Raise(ByVal target As Control, ByVal onMethod As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub
End Class
