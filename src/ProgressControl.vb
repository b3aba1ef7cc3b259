''' <summary>
''' Handles the base Load event with an empty handler, so loading adds no behavior.
''' </summary>
Public Class ProgressControl

    Private Sub ProgressControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
