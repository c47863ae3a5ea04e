' The forms share one display and Application.OpenForms, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives a MainForm as a user does. Its dialogs are modal, so a WinForms timer, which ticks inside
''' their message loops, answers each new one with OnDialog (by default it closes it) and records
''' its caption and text in Dialogs. A dialog still open 5 seconds after its answer is closed, so
''' no test hangs on it.
''' </summary>
Friend NotInheritable Class FormDriver
    Implements IDisposable

    Public ReadOnly Form As New MainForm()
    Public ReadOnly Dialogs As New List(Of String)
    Public OnDialog As Action(Of Form) = Sub(Dialog) Dialog.Close()

    Private ReadOnly AnsweredAt As New Dictionary(Of Form, Date)
    Private WithEvents Answerer As New Timer() With {.Interval = 100}

    Public Sub New()
        Form.Show()
        Answerer.Start()
        Application.DoEvents()
    End Sub

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Dialog Is Form OrElse Not Dialog.Visible Then Continue For
            If Not AnsweredAt.ContainsKey(Dialog) Then
                AnsweredAt(Dialog) = Date.Now
                Dim Text As FieldInfo = Dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Dialogs.Add(Dialog.Text & ": " & If(Text Is Nothing, String.Empty, CStr(Text.GetValue(Dialog))))
                OnDialog(Dialog)
            ElseIf Date.Now > AnsweredAt(Dialog).AddSeconds(5) Then
                Dialogs.Add(Dialog.Text & " stayed open after its answer")
                Dialog.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Types Username, clicks Get Groups and pumps messages until the search has finished.
    ''' </summary>
    Public Sub GetGroups(ByVal Username As String)
        Form.UsernameBox.Text = Username
        Form.GetGroupsBtn.PerformClick()
        Dim Deadline As Date = Date.Now.AddSeconds(30)
        While Not Form.GetGroupsBtn.Enabled
            If Date.Now > Deadline Then Throw New TimeoutException("The search did not finish")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Dispose()
        Form.Dispose()
    End Sub

End Class
