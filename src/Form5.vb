''' <summary>
''' Distance and bearing between two points, filled by Form1 with the first and the latest centre
''' stake.
''' </summary>
Public Class Form5

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        x0 = Val(TextBox3.Text)
        y0 = Val(TextBox4.Text)
        x1 = Val(TextBox5.Text)
        y1 = Val(TextBox6.Text)
        Form1.jszjd()
        TextBox1.Text = strjuli
        TextBox2.Text = strjiaodu
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form1.Show()
        Me.Hide()
    End Sub

    Private Sub Form5_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing only hides the form, as Form3 does, and goes back to Form1.
        e.Cancel = True
        Form1.Show()
        Me.Hide()
    End Sub
End Class
