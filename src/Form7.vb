''' <summary>
''' Edits one record of the table Dt that Form4 shows, or adds one, as biaoji says, and writes the
''' whole table back to the project's file wjmc.
''' </summary>
Public Class Form7

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim shuru() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8}
        Dim dr As DataRow
        If biaoji = "edit" Then
            dr = Dt.DefaultView(editCell.RowNumber).Row
        Else
            dr = Dt.NewRow
        End If
        For lie As Integer = 0 To Dt.Columns.Count - 1
            dr(lie) = shuru(lie).Text
        Next
        If biaoji = "add" Then
            Dt.Rows.Add(dr)
        End If

        ' One comma-joined line a row, in the GB2312 that the files are read in.
        Dim sw As New System.IO.StreamWriter(mulu & "\" & xmmc & "\" & wjmc & ".ly", False, System.Text.Encoding.GetEncoding("GB2312"))
        For Each hang As DataRow In Dt.Rows
            sw.WriteLine(Join(hang.ItemArray, ","))
        Next
        sw.Close()
        baoch = True
        Form4.Show()
        Me.Hide()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form4.Show()
        Me.Hide()
    End Sub

    Private Sub Form7_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing only hides the form, as Form3 does, and goes back to Form4.
        e.Cancel = True
        Form4.Show()
        Me.Hide()
    End Sub
End Class
