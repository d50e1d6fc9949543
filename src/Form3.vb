' Loads one data file of the current project into the shared table Dt and shows it in Form4's
' grid, or opens Form8 for 平曲线. Button1_Click takes the type from the checked radio button, gives
' Dt string columns for that type, then reads mulu\xmmc\<wjmc>.ly as GB2312 text, filling the
' matching shared array (dxd, sqx, szd or pqx) and Dt row by row. The bianji flag picks one of two
' read paths and is set True at the end of every click. Button2_Click and closing the window both
' go back to Form2 by hiding this form rather than disposing it.
Imports System.ComponentModel
Public Class Form3

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

    ''' <summary>
    ''' Dt is not cleared here, so columns and rows are added to whatever the shared table already
    ''' holds.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' wjmc is cleared first so that, with no radio button checked, none of the type branches
        ' below match.
        wjmc = ""
        ' Only this path handles 平曲线, whose columns depend on the shared xianxing value.
        If bianji = True Then
            If RadioButton1.Checked = True Then
                wjmc = "平曲线"
            End If
            If RadioButton2.Checked = True Then
                wjmc = "竖曲线"
            End If
            If RadioButton3.Checked = True Then
                wjmc = "导线点"
            End If
            If RadioButton4.Checked = True Then
                wjmc = "水准点"
            End If
            ' Every column is typed String, so values from the file are stored exactly as read,
            ' with no parsing; the row-filling code below looks these columns up by name.
            If wjmc = "导线点" Then
                Dim colData As DataColumn() = New DataColumn(2) {}
                colData(0) = New DataColumn("点号", System.Type.GetType("System.String"))
                colData(1) = New DataColumn("x坐标", System.Type.GetType("System.String"))
                colData(2) = New DataColumn("y坐标", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colData)
            End If
            If wjmc = "竖曲线" Then
                Dim colData As DataColumn() = New DataColumn(2) {}
                colData(0) = New DataColumn("变坡点桩号", System.Type.GetType("System.String"))
                colData(1) = New DataColumn("变坡点高程", System.Type.GetType("System.String"))
                colData(2) = New DataColumn("竖曲线半径", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colData)
            End If
            If wjmc = "水准点" Then
                Dim colData As DataColumn() = New DataColumn(1) {}
                colData(0) = New DataColumn("点号", System.Type.GetType("System.String"))
                colData(1) = New DataColumn("高程", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colData)
            End If
            ' "jdf" gives eight columns and "xyf" gives seven; any other xianxing value adds no
            ' columns, and the 平曲线 lines are then not stored either.
            If wjmc = "平曲线" Then
                If xianxing = "jdf" Then
                    Dim colData As DataColumn() = New DataColumn(7) {}
                    colData(0) = New DataColumn("交点桩号", System.Type.GetType("System.String"))
                    colData(1) = New DataColumn("交点X坐标", System.Type.GetType("System.String"))
                    colData(2) = New DataColumn("交点Y坐标", System.Type.GetType("System.String"))
                    colData(3) = New DataColumn("Ls1", System.Type.GetType("System.String"))
                    colData(4) = New DataColumn("Ls2", System.Type.GetType("System.String"))
                    colData(5) = New DataColumn("半径", System.Type.GetType("System.String"))
                    colData(6) = New DataColumn("偏角", System.Type.GetType("System.String"))
                    colData(7) = New DataColumn("切线方位角", System.Type.GetType("System.String"))
                    Dt.Columns.AddRange(colData)
                End If
                If xianxing = "xyf" Then
                    Dim colData As DataColumn() = New DataColumn(6) {}
                    colData(0) = New DataColumn("起点桩号", System.Type.GetType("System.String"))
                    colData(1) = New DataColumn("起点X坐标", System.Type.GetType("System.String"))
                    colData(2) = New DataColumn("起点Y坐标", System.Type.GetType("System.String"))
                    colData(3) = New DataColumn("终点桩号", System.Type.GetType("System.String"))
                    colData(4) = New DataColumn("起点半径（±）", System.Type.GetType("System.String"))
                    colData(5) = New DataColumn("终点半径（±）", System.Type.GetType("System.String"))
                    colData(6) = New DataColumn("切线方位角", System.Type.GetType("System.String"))
                    Dt.Columns.AddRange(colData)
                End If
            End If
            ' i is the array row that each file line goes to and j is the field index within that
            ' line.
            i = 0
            j = 0
            ' The path is built from the shared mulu and xmmc values plus the chosen type name,
            ' and the Using block closes the file even if parsing throws.
            Using reader As New System.IO.StreamReader(mulu & "\" & xmmc & "\" & wjmc & ".ly", System.Text.Encoding.GetEncoding("GB2312"))
            Dim dr As DataRow
            ' Peek returns -1 only at end of stream, so the last line is read even without a
            ' trailing newline.
            While reader.Peek <> -1
                strdxd = reader.ReadLine
                ' A blank line adds no row but still advances i at the bottom of the loop, so
                ' array rows and Dt rows then differ: the lines "A,1,2", "", "B,3,4" go to dxd
                ' rows 0 and 2 but to Dt rows 0 and 1.
                If strdxd <> "" Then
                    If wjmc = "导线点" Then
                        ' Only the first three comma fields are copied and any extra fields are
                        ' ignored; a line with fewer than three fields makes lsdxd(j) throw
                        ' IndexOutOfRangeException.
                        lsdxd = Split(strdxd, ",")
                        j = 0
                        Do While j <= 2
                            dxd(i, j) = lsdxd(j)
                            j = j + 1
                        Loop
                        dr = Dt.NewRow
                        dr("点号") = dxd(i, 0)
                        dr("x坐标") = dxd(i, 1)
                        dr("y坐标") = dxd(i, 2)
                        Dt.Rows.Add(dr)
                    End If
                    If wjmc = "竖曲线" Then
                        ' Same pattern as 导线点: three fields go into sqx row i, then one Dt row is
                        ' added.
                        lssqx = Split(strdxd, ",")
                        j = 0
                        Do While j <= 2
                            sqx(i, j) = lssqx(j)
                            j = j + 1
                        Loop
                        dr = Dt.NewRow
                        dr("变坡点桩号") = sqx(i, 0)
                        dr("变坡点高程") = sqx(i, 1)
                        dr("竖曲线半径") = sqx(i, 2)
                        Dt.Rows.Add(dr)
                    End If
                    If wjmc = "水准点" Then
                        ' 水准点 lines need only two fields, so this loop stops at j = 1.
                        lsszd = Split(strdxd, ",")
                        j = 0
                        Do While j <= 1
                            szd(i, j) = lsszd(j)
                            j = j + 1
                        Loop
                        dr = Dt.NewRow
                        dr("点号") = szd(i, 0)
                        dr("高程") = szd(i, 1)
                        Dt.Rows.Add(dr)
                    End If
                    ' For 平曲线 the array row is taken from Dt itself rather than from the line
                    ' counter, so blank lines leave no gaps in pqx: with two rows already in Dt,
                    ' the next line goes to pqx(2, *) and becomes Dt row 2.
                    If wjmc = "平曲线" Then
                        If bianji = True Then
                            If xianxing = "jdf" Then
                                ' pqx row i is the row this line adds to Dt, as 打开 numbers them.
                                i = Dt.Rows.Count
                                j = 0
                                If wjmc = "平曲线" Then
                                    lspqx = Split(strdxd, ",")
                                    j = 0
                                    ' The jdf layout copies eight fields, 0 to 7, each into the
                                    ' column at the same position.
                                    Do While j <= 7
                                        pqx(i, j) = lspqx(j)
                                        j = j + 1
                                    Loop
                                    dr = Dt.NewRow
                                    dr("交点桩号") = pqx(i, 0)
                                    dr("交点X坐标") = pqx(i, 1)
                                    dr("交点Y坐标") = pqx(i, 2)
                                    dr("Ls1") = pqx(i, 3)
                                    dr("Ls2") = pqx(i, 4)
                                    dr("半径") = pqx(i, 5)
                                    dr("偏角") = pqx(i, 6)
                                    dr("切线方位角") = pqx(i, 7)
                                    Dt.Rows.Add(dr)
                                End If
                            End If
                        End If
                        ' This test sits outside the bianji check, but the whole block runs only
                        ' when bianji is True; the xyf layout copies seven fields.
                        If xianxing = "xyf" Then
                            i = Dt.Rows.Count
                            j = 0
                            If wjmc = "平曲线" Then
                                lspqx = Split(strdxd, ",")
                                j = 0
                                Do While j <= 6
                                    pqx(i, j) = lspqx(j)
                                    j = j + 1
                                Loop
                                dr = Dt.NewRow
                                dr("起点桩号") = pqx(i, 0)
                                dr("起点X坐标") = pqx(i, 1)
                                dr("起点Y坐标") = pqx(i, 2)
                                dr("终点桩号") = pqx(i, 3)
                                dr("起点半径（±）") = pqx(i, 4)
                                dr("终点半径（±）") = pqx(i, 5)
                                dr("切线方位角") = pqx(i, 6)
                                Dt.Rows.Add(dr)
                            End If
                        End If
                    End If
                End If
                ' For 平曲线, i is overwritten from Dt.Rows.Count on the next line, so this step
                ' matters only for the other three types.
                i = i + 1
                j = 0
            End While
            End Using
        End If
        ' The False path builds no 平曲线 table: choosing it shows Form8 and jumps to nextstep, which
        ' skips binding Dt to Form4 and goes straight to hiding this form.
        If bianji = False Then

            If RadioButton1.Checked = True Then
                wjmc = "平曲线"
                Form8.Show()
                GoTo nextstep
            End If
            If RadioButton2.Checked = True Then
                wjmc = "竖曲线"
            End If
            If RadioButton3.Checked = True Then
                wjmc = "导线点"
            End If
            If RadioButton4.Checked = True Then
                wjmc = "水准点"
            End If
            If wjmc = "导线点" Then
                Dim colData As DataColumn() = New DataColumn(2) {}
                colData(0) = New DataColumn("点号", System.Type.GetType("System.String"))
                colData(1) = New DataColumn("x坐标", System.Type.GetType("System.String"))
                colData(2) = New DataColumn("y坐标", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colData)
            End If
            If wjmc = "竖曲线" Then
                Dim colData As DataColumn() = New DataColumn(2) {}
                colData(0) = New DataColumn("变坡点桩号", System.Type.GetType("System.String"))
                colData(1) = New DataColumn("变坡点高程", System.Type.GetType("System.String"))
                colData(2) = New DataColumn("竖曲线半径", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colData)
            End If
            If wjmc = "水准点" Then
                Dim colData As DataColumn() = New DataColumn(1) {}
                colData(0) = New DataColumn("点号", System.Type.GetType("System.String"))
                colData(1) = New DataColumn("高程", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colData)
            End If
            ' The counters restart at zero, so each load writes the arrays from row 0 again.
            i = 0
            j = 0


            ' Same parsing as the first path for the three point and curve types, but each line is
            ' read into the local str instead of the shared strdxd.
            Using reader As New System.IO.StreamReader(mulu & "\" & xmmc & "\" & wjmc & ".ly", System.Text.Encoding.GetEncoding("GB2312"))
            Dim dr As DataRow
            While reader.Peek <> -1
                Dim str As String
                str = reader.ReadLine
                If str <> "" Then
                    If wjmc = "导线点" Then
                        lsdxd = Split(str, ",")
                        j = 0
                        Do While j <= 2
                            dxd(i, j) = lsdxd(j)
                            j = j + 1
                        Loop
                        dr = Dt.NewRow
                        dr("点号") = dxd(i, 0)
                        dr("x坐标") = dxd(i, 1)
                        dr("y坐标") = dxd(i, 2)
                        Dt.Rows.Add(dr)
                    End If
                    If wjmc = "竖曲线" Then
                        lssqx = Split(str, ",")
                        j = 0
                        Do While j <= 2
                            sqx(i, j) = lssqx(j)
                            j = j + 1
                        Loop
                        dr = Dt.NewRow
                        dr("变坡点桩号") = sqx(i, 0)
                        dr("变坡点高程") = sqx(i, 1)
                        dr("竖曲线半径") = sqx(i, 2)
                        Dt.Rows.Add(dr)
                    End If
                    If wjmc = "水准点" Then
                        lsszd = Split(str, ",")
                        j = 0
                        Do While j <= 1
                            szd(i, j) = lsszd(j)
                            j = j + 1
                        Loop
                        dr = Dt.NewRow
                        dr("点号") = szd(i, 0)
                        dr("高程") = szd(i, 1)
                        Dt.Rows.Add(dr)
                    End If
                End If
                i = i + 1
                j = 0
            End While
            End Using
        End If
        ' Form4's grid is bound to the shared Dt, so it shows the columns and rows built above
        ' together with anything Dt held before.
        Form4.DataGrid1.DataSource = Dt
        Form4.Show()
' Both paths end here: the form hides but stays alive, and bianji becomes True, so later clicks
' take the first path unless bianji is set False again.
nextstep:
        Me.Hide()
        bianji = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Clearing first keeps a repeated visit from listing each project twice.
        Form2.ListBox1.Items.Clear()
        '------------面板上添加工程名称------------------------
        Dim reader As New System.IO.StreamReader(mulu & "\工程项目.ly", System.Text.Encoding.GetEncoding("GB2312"))
        Dim str As String
        While reader.Peek <> -1
            ' Each line of 工程项目.ly is added as one list entry, exactly as read, blank lines
            ' included.
            str = reader.ReadLine
            Form2.ListBox1.Items.Add(str)
        End While
        reader.Close()
        Form2.ListBox1.Text = ""
        ' Form2 is shown before this form hides, so one window of the program stays visible.
        Form2.Show()
        Me.Hide()
    End Sub
    ''*************************************************************************
    ''**功能:     退出时不真正退出，只是隐藏
    ''*************************************************************************

    Private Sub Form3_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the close keeps this instance and its radio button state, so the next Show of
        ' Form3 reuses the same form.
        e.Cancel = True
        Form2.Show()
        Me.Hide()
    End Sub
End Class
