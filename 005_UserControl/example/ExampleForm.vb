''' <summary>
''' Hosts a UserControl1: the button hands the typed text to SetText, and the TextChange
''' handler shows the text it received.
''' </summary>
Public Class ExampleForm
    Inherits Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind SetTextButton_Click and Control1_TextChange.
    ''' Without it, those handlers would not compile.
    ''' </summary>
    Friend WithEvents Control1 As New UserControl.UserControl1
    Friend WithEvents InputBox As New TextBox
    Friend WithEvents SetTextButton As New Button
    Friend ReceivedLabel As New Label

    Public Sub New()
        Control1.Location = New Point(8, 8)
        Control1.CenterColor = Color.LightSkyBlue
        InputBox.Location = New Point(160, 16)
        SetTextButton.Location = New Point(160, 48)
        SetTextButton.Text = "SetText"
        ReceivedLabel.Location = New Point(160, 80)
        ReceivedLabel.AutoSize = True
        ' Controls only appear on the form once they are added here. The positions set above are
        ' relative to the form's client area.
        Controls.AddRange(New Control() {Control1, InputBox, SetTextButton, ReceivedLabel})
        ClientSize = New Size(320, 160)
        Text = "UserControl1 example"
    End Sub

    Private Sub SetTextButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SetTextButton.Click
        ' The form only passes the text in. ReceivedLabel is updated by the TextChange handler, so
        ' it shows whatever the control reports back.
        Control1.SetText(InputBox.Text)
    End Sub

    Private Sub Control1_TextChange(ByVal LabelText As String) Handles Control1.TextChange
        ' Typing "Hi" and clicking the button shows "TextChange: Hi".
        ReceivedLabel.Text = "TextChange: " & LabelText
    End Sub
End Class
