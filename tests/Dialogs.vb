Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that a test's clicks open, in order, from a Windows Forms timer. An
''' answer names the button to click; "Open|path" and "Save|path" first type the path into the file
''' dialog's name box. Each message box's text is kept in Messages. A dialog left with no answer is
''' closed and noted, so no test waits on one.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As Queue(Of String)
    Private WithEvents clock As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray answers() As String)
        Me.answers = New Queue(Of String)(answers)
        clock.Start()
    End Sub

    Private Sub clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles clock.Tick
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing Then Return
        Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If text IsNot Nothing Then Messages.Add(text.GetValue(dialog))
        If answers.Count = 0 Then
            Messages.Add("unanswered: " & dialog.Text)
            dialog.Close()
            Return
        End If
        Dim answer() As String = answers.Dequeue().Split("|"c)
        If answer.Length > 1 Then dialog.ActiveControl.Text = answer(1)
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = answer(0)).PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        clock.Dispose()
    End Sub
End Class
