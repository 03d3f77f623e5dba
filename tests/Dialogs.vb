''' <summary>
''' Records the modal windows that the code under test opens and answers them as a user would:
''' a message box is closed, or its button named in Answers is clicked; the file dialog gets
''' FileToOpen typed in and Open clicked (Cancel when FileToOpen is Nothing).
''' </summary>
Public Class Dialogs
    Implements IDisposable

    ''' <summary>"title: text" of each message box, and "file dialog" for the file dialog, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Public FileToOpen As String
    ''' <summary>Type names of the other forms that were seen open.</summary>
    Public ReadOnly FormsSeen As New List(Of String)
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly timer As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not form.Visible OrElse Not handled.Add(form) Then Continue For
            Dim buttons = form.Controls.OfType(Of Button)()
            Select Case form.GetType().Name
                Case "MessageBoxForm"
                    Dim text = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
                    Messages.Add(form.Text & ": " & text)
                    If Answers.Count > 0 Then
                        Dim answer = Answers.Dequeue()
                        buttons.First(Function(b) b.Text = answer).PerformClick()
                    Else
                        form.Close()
                    End If
                Case "DialogForm"
                    Messages.Add("file dialog")
                    If FileToOpen IsNot Nothing Then
                        form.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileToOpen
                        buttons.First(Function(b) b.Text = "Open").PerformClick()
                    Else
                        buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                    End If
                Case Else
                    FormsSeen.Add(form.GetType().Name)
                    handled.Remove(form)
            End Select
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
