''' <summary>Form2 编辑 → Form3 → Form4 (显示, 添加, 编辑, 删除) → Form7.</summary>
Public Class EditTests
    ''' <summary>
    ''' The same two 线元 lines as in ComputeTests: a straight at 45° from (1000, 2000) to chainage
    ''' 100, then an arc of R 1000 to 300.
    ''' </summary>
    Const Elements1 = "0,1000,2000,100,0,0,45.0000"
    Const Elements2 = "100,1070.711,2070.711,300,1000,1000,45.0000"

    ''' <summary>
    ''' Goes from Form2's 编辑 through Form3 to the Form4 grid of one file (Form3's RadioButton
    ''' number), runs the body there, and goes back with Form4's 返回.
    ''' </summary>
    Private Sub EditFile(project As String, choice As Integer, body As Action(Of 手测精灵.Form4))
        Forms.Form1.MenuItem5.PerformClick()
        Forms.Form2.ListBox1.SelectedItem = project
        ' Form2's 编辑 sets xmmc, reruns duru over the project's four files and sets bianji before
        ' it shows Form3.
        Forms.Form2.Button2.PerformClick()
        Dim f3 = Forms.Form3
        Assert.True(f3.Visible)
        ' Exactly one button is left checked. In these tests 1 opens 平曲线, 2 opens 竖曲线 and 3 opens
        ' 导线点.
        f3.RadioButton1.Checked = (choice = 1)
        f3.RadioButton2.Checked = (choice = 2)
        f3.RadioButton3.Checked = (choice = 3)
        f3.RadioButton4.Checked = (choice = 4)
        f3.Button1.PerformClick()
        ' Finally runs even when an assertion in the body fails. Form4 is then left through its 返回
        ' and Form3 is hidden, so the next call starts again from Form1's menu.
        Try
            Assert.True(Forms.Form4.Visible)
            body(Forms.Form4)
        Finally
            Forms.Form4.MenuItem2.PerformClick()
            Forms.Form3.Hide()
        End Try
    End Sub

    <Fact>
    Sub Edit_shows_each_file_of_the_project_in_the_grid()
        Run(Sub()
                ' Two 交点 lines, the second turning left. The first line matches RightCurve in
                ' ComputeTests, so stake 150 must still give that point after the editing.
                OpenProject("编辑显示", "200,5000,5000,0,0,500,30.0000,0.0000", "593.850,5346.410,5200,0,0,500,-30.0000,30.0000")
                ' 平曲线 last: back on Form1, as Form2's 返回 goes, the curves stand as 编辑 loaded them.
                For Each choice In {2, 3, 4, 1}
                    EditFile("编辑显示", choice,
                             Sub(f4)
                                 ' wjmc names the file Form4 opened. The table must hold one row
                                 ' per line, and its first row must join back into the first line.
                                 Dim file = ReadLines("编辑显示", Module1.wjmc)
                                 Assert.Equal(file.Length, Module1.Dt.Rows.Count)
                                 Assert.Equal(file(0), String.Join(",", Module1.Dt.Rows(0).ItemArray))
                             End Sub)
                Next
                Forms.Form1.Show()
                Stake("150")
                AssertNear(4949.606, Forms.Form1.TextBox12.Text)
                AssertNear(5007.035, Forms.Form1.TextBox13.Text)
                ' Closing Form4 by its close box, then the same file again.
                EditFile("编辑显示", 2,
                         Sub(f4)
                             ' Closing by the close box and opening the same file again must give
                             ' the file's row count, not the rows twice.
                             f4.Close()
                             Forms.Form3.Button1.PerformClick()
                             Assert.Equal(ReadLines("编辑显示", "竖曲线").Length, Module1.Dt.Rows.Count)
                         End Sub)
            End Sub)
    End Sub

    <Fact>
    Sub Add_saves_a_new_record_and_prefills_an_element_from_the_last_one()
        Run(Sub()
                OpenProject("添加", Elements1, Elements2)
                EditFile("添加", 2,
                         Sub(f4)
                             ' With biaoji add, Form7 appends a new row to Dt.Rows and rewrites
                             ' the file in that order, so the new record is the last line and 4
                             ' rows become 5.
                             f4.MenuItem4.PerformClick()
                             Dim f7 = Forms.Form7
                             Assert.True(f7.Visible)
                             f7.TextBox1.Text = "800"
                             f7.TextBox2.Text = "103"
                             f7.TextBox3.Text = "0"
                             f7.Button1.PerformClick()
                             Assert.True(f4.Visible)
                             Assert.Equal(5, Module1.Dt.Rows.Count)
                             Assert.Equal("800,103,0", ReadLines("添加", "竖曲线").Last())
                         End Sub)
                EditFile("添加", 1,
                         Sub(f4)
                             ' The grid sorted on 起点桩号, descending, as its header sorts it: the last element is on top.
                             Module1.Dt.DefaultView.Sort = "起点桩号 DESC"
                             ' Even with the view sorted descending, the prefill follows the last
                             ' element. It starts at 300, the arc's end (1070.711 + 126.385,
                             ' 2070.711 + 154.575), with bearing 45° + 0.2 rad = 56.4592°, written
                             ' 56.2732 as degrees, minutes and seconds.
                             f4.MenuItem4.PerformClick()
                             Dim f7 = Forms.Form7
                             Assert.Equal("300", f7.TextBox1.Text)
                             AssertNear(1197.096, f7.TextBox2.Text)
                             AssertNear(2225.286, f7.TextBox3.Text)
                             Assert.Equal("1000", f7.TextBox5.Text)
                             Assert.StartsWith("56.2732", f7.TextBox7.Text)
                             f7.TextBox4.Text = "400"
                             f7.TextBox6.Text = "1000"
                             f7.Button1.PerformClick()
                             Dim added = ReadLines("添加", "平曲线")
                             Assert.Equal(3, added.Length)
                             ' Form7 writes in Dt.Rows order, not the view's, so the added element
                             ' is the third line.
                             Assert.StartsWith("300," & f7.TextBox2.Text & "," & f7.TextBox3.Text & ",400,1000,1000,56.2732", added(2))
                         End Sub)
            End Sub)
    End Sub

    <Fact>
    Sub Edit_saves_the_changed_record_and_back_changes_nothing()
        Run(Sub()
                OpenProject("修改", Elements1)
                EditFile("修改", 3,
                         Sub(f4)
                             ' DataGridCell(1, 0) is row 1, column 0, which is D2 in the file's
                             ' order.
                             f4.DataGrid1.CurrentCell = New DataGridCell(1, 0)
                             f4.MenuItem3.PerformClick()
                             Dim f7 = Forms.Form7
                             Assert.Equal({"D2", "5000", "4800"}, {f7.TextBox1.Text, f7.TextBox2.Text, f7.TextBox3.Text})
                             f7.TextBox2.Text = "5100"
                             ' Form7's 返回 leaves both Dt and the file as they were.
                             f7.Button2.PerformClick()
                             Assert.True(f4.Visible)
                             Assert.Equal("D2,5000,4800", ReadLines("修改", "导线点")(1))

                             f4.MenuItem3.PerformClick()
                             f7.TextBox2.Text = "5100"
                             ' Form7 finds the row through Dt.DefaultView at the grid's row
                             ' number, then rewrites the file from Dt.Rows.
                             f7.Button1.PerformClick()
                             Assert.Equal({"D1,4900,4900", "D2,5100,4800"}, ReadLines("修改", "导线点"))
                             Assert.Equal("5100", f4.DataGrid1.Item(1, 1).ToString())

                             ' The grid sorted on 点号, descending, as its header sorts it: D2 is its first row.
                             Module1.Dt.DefaultView.Sort = "点号 DESC"
                             ' With the view sorted descending, grid row 0 is D2. The file keeps
                             ' D1 first because it is written in Dt.Rows order.
                             f4.DataGrid1.CurrentCell = New DataGridCell(0, 0)
                             f4.MenuItem3.PerformClick()
                             f7.TextBox3.Text = "4700"
                             f7.Button1.PerformClick()
                             Assert.Equal({"D1,4900,4900", "D2,5100,4700"}, ReadLines("修改", "导线点"))
                         End Sub)
            End Sub)
    End Sub

    <Fact>
    Sub Delete_removes_the_record_and_saves_the_rest_sorted()
        Run(Sub()
                OpenProject("删除", Elements1)
                ' These lines are written out of order. Lines of ASCII digits and commas read the
                ' same in the GB2312 that duwenjian uses.
                File.WriteAllLines(DataFile("删除", "竖曲线"), {"400,102,5000", "0,100,0", "600,104,0", "200,104,6000"})
                EditFile("删除", 2,
                         Sub(f4)
                             ' The grid sorted on 变坡点桩号, as a click on its header sorts it: 400 is its third row.
                             Module1.Dt.DefaultView.Sort = "变坡点桩号"
                             f4.DataGrid1.CurrentRowIndex = 2
                             ' Deleting asks for confirmation first, and the remaining rows, 0,
                             ' 200 and 600, are saved in chainage order.
                             f4.MenuItem5.PerformClick()
                             Assert.Equal({"确定要删除这条记录吗？"}, Messages)
                             Assert.Equal({"0,100,0", "200,104,6000", "600,104,0"}, ReadLines("删除", "竖曲线"))
                             Assert.Equal(3, Module1.Dt.Rows.Count)
                         End Sub)
                ' This writes 101 lines, 0 to 1000 by 10. Adding 1010 makes 102, and deleting the
                ' first row must leave 101 on file.
                File.WriteAllLines(DataFile("删除", "竖曲线"), Enumerable.Range(0, 101).Select(Function(n) n * 10 & ",100,0"))
                EditFile("删除", 2,
                         Sub(f4)
                             f4.MenuItem4.PerformClick()
                             Forms.Form7.TextBox1.Text = "1010"
                             Forms.Form7.TextBox2.Text = "100"
                             Forms.Form7.TextBox3.Text = "0"
                             Forms.Form7.Button1.PerformClick()
                             f4.DataGrid1.CurrentRowIndex = 0
                             f4.MenuItem5.PerformClick()
                             Assert.Equal(101, ReadLines("删除", "竖曲线").Length)
                         End Sub)
            End Sub)
    End Sub
End Class
