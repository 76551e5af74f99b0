''' <summary>
''' Exposes a waiting form's label text and window caption as two properties that trim surrounding
''' whitespace when set and return the current text when read; its Load handler does nothing.
''' </summary>
Public Class pleaseWaitForm

    Public Property Mensaje() As String
        Get
            Return lblMensaje.Text
        End Get
        Set(ByVal Value As String)
            lblMensaje.Text = Value.Trim
        End Set
    End Property

    Public Property Titulo() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value.Trim
        End Set
    End Property

    Private Sub pleaseWaitForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
