Partial Public Class UserControl1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stays Color.Empty until CenterColor is set, whatever the label shows.
    ''' </summary>
    Private InternalColor As System.Drawing.Color

    Public Property CenterColor() As Color
        Get
            Return InternalColor
        End Get
        Set(ByVal Value As Color)
            InternalColor = Value
            Label1.BackColor = InternalColor
        End Set
    End Property


    Public Event TextChange(ByVal LabelText As String)

    Public Sub SetText(ByVal LabelText As String)
        Label1.Text = LabelText
        ' Raised after the label updates, on every call, even when the text is unchanged.
        RaiseEvent TextChange(LabelText) 'notify observers of the text change
    End Sub

End Class
