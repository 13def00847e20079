''' <summary>
''' Answers the modal windows a step opens, from Application.Idle: a message box is answered with the
''' next of the given results (Yes when none is left) and its text kept in Messages; any other modal
''' dialog gets the next queued action once its previous action has ended, or Cancel when none is
''' left (its name kept in Cancelled).
''' </summary>
Public Class ModalAnswers
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Cancelled As New List(Of String)
    Private ReadOnly answers As Queue(Of DialogResult)
    Private ReadOnly actions As New Queue(Of Action(Of Form))
    Private ReadOnly busy As New List(Of Form)

    Public Sub New(ParamArray messageAnswers() As DialogResult)
        answers = New Queue(Of DialogResult)(messageAnswers)
        AddHandler Application.Idle, AddressOf OnIdle
    End Sub

    Public Function Then_(Of T As Form)(ByVal action As Action(Of T)) As ModalAnswers
        actions.Enqueue(Sub(f) action(CType(f, T)))
        Return Me
    End Function

    Private Sub OnIdle(sender As Object, e As EventArgs)
        Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None)
        If top Is Nothing Then Return
        If top.GetType().Name = "MessageBoxForm" Then
            Messages.Add(CStr(top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(top)))
            top.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.Yes)
        ElseIf busy.Contains(top) Then
            Return
        ElseIf actions.Count > 0 Then
            busy.Add(top)
            Try
                actions.Dequeue()(top)
            Finally
                busy.Remove(top)
            End Try
        Else
            Cancelled.Add(top.Name)
            top.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Answers the folder browser with OK and the folder when its window is shown (that window is not
    ''' among the open forms, so Idle does not see it).
    ''' </summary>
    Public Shared Sub ChooseFolder(ByVal dialog As FolderBrowserDialog, ByVal folder As String)
        Dim browser As Form = CType(GetType(FolderBrowserDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), Form)
        AddHandler browser.Shown, Sub()
                                      dialog.SelectedPath = folder
                                      browser.DialogResult = DialogResult.OK
                                  End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.Idle, AddressOf OnIdle
    End Sub
End Class
