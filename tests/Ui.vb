Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs the forms of a test on a user-interface thread of their own, as the program does, and
''' answers the dialogs that they open. Both parts' tests take this file.
''' </summary>
Friend Module Ui

    ''' <summary>
    ''' Runs Body on a new STA thread and throws again what it threw. A thread of its own keeps the
    ''' quit that Application.Exit posts from reaching the next test.
    ''' </summary>
    Public Sub Run(ByVal Body As Action)
        Dim Failure As Exception = Nothing
        Dim Worker As New Thread(Sub()
                                     Try
                                         Body()
                                     Catch ex As Exception
                                         Failure = ex
                                     End Try
                                 End Sub)
        Worker.IsBackground = True
        Worker.SetApartmentState(ApartmentState.STA)
        Worker.Start()
        If Not Worker.Join(60000) Then Throw New TimeoutException("The form did not finish.")
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>
    ''' Runs Action and clicks the button whose text is Choice on each dialog that it opens.
    ''' Returns each dialog's message (a message box's text, else the dialog's title).
    ''' </summary>
    Public Function Answer(ByVal Choice As String, ByVal Action As Action) As List(Of String)
        Dim Seen As New List(Of String), Answered As New HashSet(Of Form)
        Dim Clicker As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Clicker.Tick,
            Sub()
                For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If Dialog.Modal AndAlso Answered.Add(Dialog) Then
                        Dim Message As FieldInfo = Dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Seen.Add(If(Message Is Nothing, Dialog.Text, CStr(Message.GetValue(Dialog))))
                        Dialog.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = Choice).PerformClick()
                    End If
                Next
            End Sub
        Clicker.Start()
        Try
            Action()
        Finally
            Clicker.Dispose()
        End Try
        Return Seen
    End Function

    ''' <summary>
    ''' Lets the thread's messages and timers run until Done holds, for at most ten seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal Done As Func(Of Boolean))
        Dim Until As Date = Now.AddSeconds(10)
        Do Until Done() OrElse Now > Until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

End Module
