''' <summary>
''' Runs initialize, shows main2 and closes itself, ignoring any error raised.
''' </summary>
Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        initialize()
        main2.Show()
        Me.Close()
    End Sub
End Class
