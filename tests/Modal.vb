Imports System.Linq

''' <summary>
''' Answers the modal forms that a click opens, as a user would: each form that comes on top gets
''' the next answer, from a timer that ticks inside the forms' own message loops.
''' </summary>
Friend Module Modal

    Public Sub Click(ByVal button As Button, ByVal ParamArray answers() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim last As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    Dim top As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                    If top Is last OrElse Not top.Visible OrElse queue.Count = 0 Then Exit Sub
                    last = top
                    top.BeginInvoke(queue.Dequeue(), top)
                End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Assert.Empty(queue)
    End Sub

    ''' <summary>Types the text into an InputBox and presses OK; Nothing presses Cancel.</summary>
    Public Function Typed(ByVal text As String) As Action(Of Form)
        Return Sub(box)
                   If text Is Nothing Then
                       box.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Cancel").PerformClick()
                   Else
                       box.Controls.OfType(Of TextBox)().Single().Text = text
                       box.Controls.OfType(Of Button)().Single(Function(b) b.Text = "OK").PerformClick()
                   End If
               End Sub
    End Function

End Module
