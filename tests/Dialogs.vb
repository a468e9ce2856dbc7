' Answers the modal message boxes and file dialogs that the window opens: a Windows Forms timer on
' the test's thread fills the open dialog's file-name box, then presses the AcceptButton of each
' dialog in Application.OpenForms, and keeps the message boxes' texts.
Imports System.Reflection

Public Class Dialogs
  Implements IDisposable
  Public ReadOnly Messages As New List(Of String)
  Private ReadOnly timer As New Timer With {.Interval = 200}
  Private ReadOnly file As String

  Public Sub New(Optional ByVal file As String = Nothing)
    Me.file = file
    AddHandler timer.Tick, AddressOf Answer
    timer.Start()
  End Sub

  Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
      If dialog.AcceptButton Is Nothing OrElse Not dialog.Visible Then Continue For
      Dim text = dialog.GetType().GetProperty("UIAMessage", BindingFlags.NonPublic Or BindingFlags.Instance)
      If text IsNot Nothing Then Messages.Add(CStr(text.GetValue(dialog)))
      For Each box In dialog.Controls.OfType(Of ComboBox)().Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        box.Text = file
      Next
      dialog.AcceptButton.PerformClick()
    Next
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    timer.Dispose()
  End Sub
End Class
