''' <summary>
''' The project list. 打开 loads the chosen project for computing and shows Form1; 编辑 loads it and
''' shows Form3 to edit its files.
''' </summary>
Public Class Form2

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex <> -1 Then
            xmmc = ListBox1.Text
            Call duru()
            Form1.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListBox1.SelectedIndex <> -1 Then
            xmmc = ListBox1.Text
            Call duru()
            bianji = True
            Form3.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Form1.Show()
        Me.Hide()
    End Sub

    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing only hides the form, as Form3 does, and goes back to Form1.
        e.Cancel = True
        Form1.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Loads project xmmc into the arrays that the calculations read, with their counts, and fills
    ''' Form1's point lists.
    ''' </summary>
    Sub duru()
        pqxgeshu = duwenjian("平曲线", pqx, lspqx)
        ' lspqx keeps the last line: its field count tells the line method, and the 5-field
        ' straight line (start chainage, start X, start Y, end X, end Y) is read from it, here
        ' for 反算 as in js2.
        shuzul = lspqx.Length
        If shuzul = 5 Then
            kaishi = Val(lspqx(0))
            qidian_x = Val(lspqx(1))
            qidian_y = Val(lspqx(2))
            zongd_x = Val(lspqx(3))
            zongd_y = Val(lspqx(4))
        End If
        If shuzul = 7 Then
            xianxing = "xyf"
        Else
            xianxing = "jdf"
        End If
        If shuzul = 8 Then
            ' The turn side g that js, fslc and js11 read: +1 for a right turn, -1 for a left one,
            ' from the sign of the 偏角.
            For n As Integer = 0 To pqxgeshu - 1
                pqx(n, 8) = Math.Sign(Val(pqx(n, 6)))
            Next
        End If
        If pqxgeshu > 0 Then
            zhongjianzhi = (Val(pqx(0, 0)) + Val(pqx(pqxgeshu - 1, 0))) / 2
        End If

        sqxgeshu = duwenjian("竖曲线", sqx, lssqx)
        wusqx = (sqxgeshu = 0)

        dxdgeshu = duwenjian("导线点", dxd, lsdxd)
        Form1.ComboBox1.Items.Clear()
        Form1.ComboBox2.Items.Clear()
        For n As Integer = 0 To dxdgeshu - 1
            Form1.ComboBox1.Items.Add(dxd(n, 0))
            Form1.ComboBox2.Items.Add(dxd(n, 0))
        Next

        szdgeshu = duwenjian("水准点", szd, lsszd)
        Form1.ComboBox4.Items.Clear()
        For n As Integer = 0 To szdgeshu - 1
            Form1.ComboBox4.Items.Add(szd(n, 0))
        Next
        dk = True
    End Sub

    ''' <summary>
    ''' Reads mulu\xmmc\wenjian.ly as GB2312, one row of shuzu a non-blank line, its fields split
    ''' into ziduan on the way, and returns the number of rows.
    ''' </summary>
    Function duwenjian(ByVal wenjian As String, ByVal shuzu(,) As String, ByRef ziduan() As String) As Integer
        Dim hangshu As Integer = 0
        Using sr As New System.IO.StreamReader(mulu & "\" & xmmc & "\" & wenjian & ".ly", System.Text.Encoding.GetEncoding("GB2312"))
        Do While sr.Peek() <> -1
            Dim aline As String = sr.ReadLine()
            If aline <> "" Then
                ziduan = Split(aline, ",")
                For lie As Integer = 0 To ziduan.Length - 1
                    shuzu(hangshu, lie) = ziduan(lie)
                Next
                hangshu = hangshu + 1
            End If
        Loop
        End Using
        duwenjian = hangshu
    End Function

End Class
