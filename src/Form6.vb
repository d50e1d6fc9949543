''' <summary>
''' The 关于 page.
''' </summary>
Public Class Form6

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.Show()
        Me.Hide()
    End Sub

    Private Sub Form6_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing only hides the form, as Form3 does, and goes back to Form1.
        e.Cancel = True
        Form1.Show()
        Me.Hide()
    End Sub
End Class
