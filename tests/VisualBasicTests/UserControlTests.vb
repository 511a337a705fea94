''' <summary>
''' Exercises UserControl1 through SetText, the TextChange event, CenterColor and its child control
''' named Label1. The tests pin that repeated text still raises the event and that CenterColor
''' defaults to Color.Empty.
''' </summary>
Public Class UserControlTests

    <Fact>
    Public Sub SetTextShowsTextAndRaisesTextChangeOnEveryCall()
        Using control As New UserControl.UserControl1
            Dim received As New List(Of String)
            ' The lambda records every payload in order, so a duplicate call shows up as a second
            ' entry.
            AddHandler control.TextChange, Sub(text) received.Add(text)

            control.SetText("Hello")
            control.SetText("Hello")

            Assert.Equal("Hello", control.Controls("Label1").Text)
            Assert.Equal(New String() {"Hello", "Hello"}, received)
        End Using
    End Sub

    <Fact>
    Public Sub CenterColorColoursTheLabelAndStaysEmptyUntilSet()
        Using control As New UserControl.UserControl1
            Assert.Equal(Color.Empty, control.CenterColor)

            control.CenterColor = Color.Red

            Assert.Equal(Color.Red, control.CenterColor)
            Assert.Equal(Color.Red, control.Controls("Label1").BackColor)
        End Using
    End Sub
End Class
