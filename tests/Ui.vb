Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows as a user would. Run starts a test on its own STA thread; each step
''' acts, in order, on the next window of its type that shows (on whichever thread owns it). Every
''' message box's text, and the type of any other dialog that no step expects, goes into Messages, and
''' that window is closed.
''' </summary>
Public Class Ui
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly _steps As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly _seen As New HashSet(Of Form)
    Private _failure As Exception

    ''' <summary>Adds a step for the next window of type T that shows.</summary>
    Public Function [On](Of T As Form)(ByVal action As Action(Of T)) As Ui
        _steps.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
        Return Me
    End Function

    ''' <summary>Runs body on a new STA thread; fails when it or a step fails or a step's window never shows.</summary>
    Public Sub Run(ByVal body As Action)
        Dim thread As New Thread(
            Sub()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf Answer
                timer.Start()
                Try
                    body()
                    WaitUntil(Function() _steps.Count = 0)
                Catch ex As Exception
                    If _failure Is Nothing Then _failure = ex
                Finally
                    timer.Dispose()
                End Try
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(120000) Then Throw New TimeoutException("The test's windows were not answered.")
        If _failure IsNot Nothing Then Throw New Exception(_failure.Message, _failure)
    End Sub

    ''' <summary>Keeps the windows answered until condition holds; fails after 30 seconds.</summary>
    Public Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do Until condition()
            If Date.Now > limit Then Throw New TimeoutException(If(_steps.Count > 0, "No window of " & _steps.Peek().Key.Name & " showed.", "Timed out."))
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Dim forms As List(Of Form)
        Try
            forms = Application.OpenForms.Cast(Of Form)().ToList()
        Catch ex As InvalidOperationException
            Return
        End Try
        For Each form As Form In forms
            If Not form.Visible OrElse _seen.Contains(form) Then Continue For
            Dim text As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim action As Action(Of Form)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(form)))
                action = Sub(f) f.Close()
            ElseIf _steps.Count > 0 AndAlso _steps.Peek().Key Is form.GetType() Then
                action = _steps.Dequeue().Value
            ElseIf form.Modal Then
                Messages.Add(form.GetType().Name)
                action = Sub(f) f.Close()
            Else
                Continue For
            End If
            _seen.Add(form)
            form.BeginInvoke(New MethodInvoker(
                Sub()
                    Try
                        action(form)
                    Catch ex As Exception
                        If _failure Is Nothing Then _failure = ex
                        form.Close()
                    End Try
                End Sub))
        Next
    End Sub
End Class
