' Shows one survey data file of the current project in a grid and lets the user add, edit or
' delete its rows. The shared wjmc picks which of four GB2312 text files under mulu\xmmc is used,
' xianxing picks one of two 平曲线 layouts, and Dt is the table bound to the grid. xianshi reads each
' nonblank comma-separated line into dxd and into a new row of Dt, then binds Dt to DataGrid1. The
' add and edit items fill the shared Form7 for the current file type, set biaoji and hide this
' form. The delete item removes the selected row and, when biaoji names a pending change, writes
' the grid back to the file and reloads it through xianshi, while returning or closing empties Dt,
' drops its columns and shows Form3.
Imports System.Data
Imports System.Text
Imports System
Imports System.IO
''' <summary>
''' Every handler below branches on wjmc and, for 平曲线, on xianxing. A new file type therefore needs
''' a matching branch in xianshi, MenuItem2, MenuItem3, MenuItem4 and MenuItem5, all agreeing on the
''' field count and column order, because grid cells are read back by position.
''' </summary>
Public Class Form4

#Region " Windows 窗体设计器生成的代码 "

    ''' <summary>
    ''' InitializeComponent has to run before any handler touches DataGrid1 or the menu items.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

#End Region

    ''' <summary>
    ''' Remembers the cell the user last moved to. MenuItem3 reads editCell.RowNumber to pick the
    ''' row it opens in Form7, so editing acts on this cell and not on anything chosen at click
    ''' time. The cell's screen bounds are kept in cellPos.
    ''' </summary>
    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        editCell = DataGrid1.CurrentCell
        cellPos = DataGrid1.GetCellBounds(editCell.RowNumber, editCell.ColumnNumber)
    End Sub
    ''' <summary>
    ''' Fills Dt from the file named by wjmc and binds Dt to DataGrid1. Dt must already have the
    ''' columns named below for that file type. Rows are only appended, so Dt has to be empty on
    ''' entry: MenuItem2 empties it on leaving, and MenuItem5 empties it before calling here. Only
    ''' the block whose wjmc matches runs, and a missing file makes the StreamReader constructor
    ''' throw.
    ''' </summary>
    Sub xianshi()
        ' i counts kept lines from 0 and is reset before each file block, so the n-th nonblank
        ' line lands in dxd(n, ...) and in Dt row n.
        i = 0
        If wjmc = "平曲线" Then
            ' The same 平曲线.ly file is read in one of two layouts: jdf lines carry eight fields and
            ' xyf lines carry seven.
            If xianxing = "jdf" Then
                ' The file is read as GB2312, the encoding MenuItem5 writes it with, so the
                ' Chinese text reads back the same. Using closes the reader even when a line fails
                ' to parse.
                Using sr2 As StreamReader = New StreamReader(mulu & "\" & xmmc & "\平曲线.ly", System.Text.Encoding.GetEncoding("GB2312"))
                Do While sr2.Peek() <> -1
                    Dim ss As String
                    ss = sr2.ReadLine()
                    ' Only a truly empty line is skipped. A line holding only spaces still reaches
                    ' Split, yields one field and throws on lsdxd(1).
                    If ss = "" Then
                        Continue Do
                    End If
                    ' Example: the line "100,1,2,0,0,500,30,45" fills dxd(i, 0) to dxd(i, 7) in
                    ' that order, and then the Dt columns named below.
                    lsdxd = Split(ss, ",")
                    j = 0
                    ' Fields 0 to 7 are copied. A line with fewer than eight fields throws on
                    ' lsdxd(j), and any fields past the eighth are ignored.
                    Do While j <= 7
                        dxd(i, j) = lsdxd(j)
                        j = j + 1
                    Loop
                    Dim myrow1 As DataRow
                    myrow1 = Dt.NewRow
                    myrow1("交点桩号") = dxd(i, 0)
                    myrow1("交点x坐标") = dxd(i, 1)
                    myrow1("交点y坐标") = dxd(i, 2)
                    myrow1("LS1") = dxd(i, 3)
                    myrow1("LS2") = dxd(i, 4)
                    myrow1("半径") = dxd(i, 5)
                    myrow1("偏角") = dxd(i, 6)
                    myrow1("切线方位角") = dxd(i, 7)
                    Dt.Rows.Add(myrow1)
                    ' i only advances for kept lines, so dxd and Dt stay row for row aligned.
                    i = i + 1
                    j = 0
                Loop
                End Using
            End If
            ' Reading a file in the other layout puts fields under the wrong column names, or
            ' throws when a line has too few fields.
            If xianxing = "xyf" Then
                Using sr2 As StreamReader = New StreamReader(mulu & "\" & xmmc & "\平曲线.ly", System.Text.Encoding.GetEncoding("GB2312"))
                Do While sr2.Peek() <> -1
                    Dim ss As String
                    ss = sr2.ReadLine()
                    If ss = "" Then
                        Continue Do
                    End If
                    lsdxd = Split(ss, ",")
                    j = 0
                    ' Here j stops at 6, one field short of the jdf layout.
                    Do While j <= 6
                        dxd(i, j) = lsdxd(j)
                        j = j + 1
                    Loop
                    Dim myrow1 As DataRow
                    myrow1 = Dt.NewRow
                    myrow1("起点桩号") = dxd(i, 0)
                    myrow1("起点X坐标") = dxd(i, 1)
                    myrow1("起点Y坐标") = dxd(i, 2)
                    myrow1("终点桩号") = dxd(i, 3)
                    myrow1("起点半径（±）") = dxd(i, 4)
                    myrow1("终点半径（±）") = dxd(i, 5)
                    myrow1("切线方位角") = dxd(i, 6)
                    Dt.Rows.Add(myrow1)
                    i = i + 1
                    j = 0
                Loop
                End Using
            End If
        End If
        i = 0
        ' 导线点 lines need at least three fields, so a two-field line throws on lsdxd(2).
        If wjmc = "导线点" Then
            Using sr2 As StreamReader = New StreamReader(mulu & "\" & xmmc & "\导线点.ly", System.Text.Encoding.GetEncoding("GB2312"))
            Do While sr2.Peek() <> -1
                Dim ss As String
                ss = sr2.ReadLine()
                If ss = "" Then
                    Continue Do
                End If
                lsdxd = Split(ss, ",")
                j = 0
                Do While j <= 2
                    dxd(i, j) = lsdxd(j)
                    j = j + 1
                Loop
                Dim myrow1 As DataRow
                myrow1 = Dt.NewRow
                myrow1("点号") = dxd(i, 0)
                myrow1("x坐标") = dxd(i, 1)
                myrow1("y坐标") = dxd(i, 2)
                Dt.Rows.Add(myrow1)
                i = i + 1
                j = 0
            Loop
            End Using
        End If
        i = 0
        ' 竖曲线 lines also need three fields, copied into the grade-change chainage, elevation and
        ' curve radius columns.
        If wjmc = "竖曲线" Then
            Using sr2 As StreamReader = New StreamReader(mulu & "\" & xmmc & "\竖曲线.ly", System.Text.Encoding.GetEncoding("GB2312"))
            Do While sr2.Peek() <> -1
                Dim ss As String
                ss = sr2.ReadLine()
                If ss = "" Then
                    Continue Do
                End If
                lsdxd = Split(ss, ",")
                j = 0
                Do While j <= 2
                    dxd(i, j) = lsdxd(j)
                    j = j + 1
                Loop
                Dim myrow1 As DataRow
                myrow1 = Dt.NewRow
                myrow1("变坡点桩号") = dxd(i, 0)
                myrow1("变坡点高程") = dxd(i, 1)
                myrow1("竖曲线半径") = dxd(i, 2)
                Dt.Rows.Add(myrow1)
                i = i + 1
                j = 0
            Loop
            End Using
        End If
        i = 0
        ' 水准点 lines carry two fields, so j stops at 1.
        If wjmc = "水准点" Then
            Using sr2 As StreamReader = New StreamReader(mulu & "\" & xmmc & "\水准点.ly", System.Text.Encoding.GetEncoding("GB2312"))
            Do While sr2.Peek() <> -1
                Dim ss As String
                ss = sr2.ReadLine()
                If ss = "" Then
                    Continue Do
                End If
                lsdxd = Split(ss, ",")
                j = 0
                Do While j <= 1
                    dxd(i, j) = lsdxd(j)
                    j = j + 1
                Loop
                Dim myrow1 As DataRow
                myrow1 = Dt.NewRow
                myrow1("点号") = dxd(i, 0)
                myrow1("高程") = dxd(i, 1)
                Dt.Rows.Add(myrow1)
                i = i + 1
                j = 0
            Loop
            End Using
        End If
        ' Binding again makes the grid show the rows just added. If no wjmc matched, Dt is bound
        ' unchanged.
        DataGrid1.DataSource = Dt
    End Sub
    ''' <summary>
    ''' Empties Dt and removes the current file type's columns, so Dt can take another file type's
    ''' columns next time, and then returns control to Form3. This instance is only hidden, so Dt
    ''' and the shared values stay alive.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim ik As Integer
        ' Rows go from last to first. Delete removes a row that was added with Rows.Add and never
        ' accepted outright, so walking upward would skip rows and run past the end as indexes
        ' shift.
        For ik = Dt.Rows.Count To 1 Step -1
            Dt.Rows.Item(ik - 1).Delete()
        Next
        ' A sort made by clicking a column header would outlive its column and break the next file.
        Dt.DefaultView.Sort = ""
        ' The names removed must match the columns Dt holds for the current wjmc and xianxing,
        ' because DataColumnCollection.Remove throws on a name it cannot find.
        If wjmc = "导线点" Then
            Dt.Columns.Remove("点号")
            Dt.Columns.Remove("x坐标")
            Dt.Columns.Remove("y坐标")
        End If
        If wjmc = "竖曲线" Then
            Dt.Columns.Remove("变坡点桩号")
            Dt.Columns.Remove("变坡点高程")
            Dt.Columns.Remove("竖曲线半径")
        End If
        If wjmc = "平曲线" Then
            If xianxing = "jdf" Then
                Dt.Columns.Remove("交点桩号")
                Dt.Columns.Remove("交点X坐标")
                Dt.Columns.Remove("交点Y坐标")
                Dt.Columns.Remove("Ls1")
                Dt.Columns.Remove("Ls2")
                Dt.Columns.Remove("半径")
                Dt.Columns.Remove("偏角")
                Dt.Columns.Remove("切线方位角")
            End If
            If xianxing = "xyf" Then
                Dt.Columns.Remove("起点桩号")
                Dt.Columns.Remove("起点X坐标")
                Dt.Columns.Remove("起点Y坐标")
                Dt.Columns.Remove("终点桩号")
                Dt.Columns.Remove("起点半径（±）")
                Dt.Columns.Remove("终点半径（±）")
                Dt.Columns.Remove("切线方位角")
            End If
        End If
        If wjmc = "水准点" Then
            Dt.Columns.Remove("点号")
            Dt.Columns.Remove("高程")
        End If
        ' Binds the now empty table, without these columns, to the grid before the form is hidden.
        DataGrid1.DataSource = Dt
        Form3.Show()
        Me.Hide()
    End Sub

    Private Sub Form4_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is cancelled and does what 返回 does, so this instance stays alive, Dt is
        ' emptied for the next file and control returns to Form3.
        e.Cancel = True
        Call MenuItem2_Click(sender, e)
    End Sub

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Opens the row under the selected cell in Form7 for editing. Form7 serves every file type, so
    ''' each branch sets its captions and which of the eight boxes show. Values are read from
    ''' DataGrid1 by row and column position, so they follow the grid's displayed row order and Dt's
    ''' column order.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' With no row under the selected cell, as in an empty grid, there is nothing to edit.
        If editCell.RowNumber >= Dt.Rows.Count Then Exit Sub
        ' 导线点 shows three boxes. Boxes 4 to 8 are hidden so that values left over from a curve
        ' file do not show.
        If wjmc = "导线点" Then
            Form7.Label1.Text = "点 号："
            Form7.Label2.Text = "X坐标："
            Form7.Label3.Text = "Y坐标："
            Form7.Label3.Visible = True
            Form7.Label4.Visible = False
            Form7.Label5.Visible = False
            Form7.Label6.Visible = False
            Form7.Label7.Visible = False
            Form7.Label8.Visible = False
            ' DataGrid1.Item(row, col) returns the cell value, and ToString turns a DBNull cell
            ' into an empty string.
            Form7.TextBox1.Text = DataGrid1.Item(editCell.RowNumber, 0).ToString
            Form7.TextBox2.Text = DataGrid1.Item(editCell.RowNumber, 1).ToString
            Form7.TextBox3.Text = DataGrid1.Item(editCell.RowNumber, 2).ToString
            Form7.TextBox1.Visible = True
            Form7.TextBox2.Visible = True
            Form7.TextBox3.Visible = True
            Form7.TextBox4.Visible = False
            Form7.TextBox5.Visible = False
            Form7.TextBox6.Visible = False
            Form7.TextBox7.Visible = False
            Form7.TextBox8.Visible = False
        End If

        If wjmc = "平曲线" Then
            ' jdf uses all eight labels and boxes, each filled from grid columns 0 to 7.
            If xianxing = "jdf" Then
                Form7.Label1.Text = "交点桩号："
                Form7.Label2.Text = "交点X坐标："
                Form7.Label3.Text = "交点Y坐标："
                Form7.Label4.Text = "Ls1："
                Form7.Label5.Text = "Ls2："
                Form7.Label6.Text = "半径R："
                Form7.Label7.Text = "偏角："
                Form7.Label8.Text = "切线方位角："
                Form7.Label1.Visible = True
                Form7.Label2.Visible = True
                Form7.Label3.Visible = True
                Form7.Label4.Visible = True
                Form7.Label5.Visible = True
                Form7.Label6.Visible = True
                Form7.Label7.Visible = True
                Form7.Label8.Visible = True
                Form7.TextBox1.Text = DataGrid1.Item(editCell.RowNumber, 0).ToString
                Form7.TextBox2.Text = DataGrid1.Item(editCell.RowNumber, 1).ToString
                Form7.TextBox3.Text = DataGrid1.Item(editCell.RowNumber, 2).ToString
                Form7.TextBox4.Text = DataGrid1.Item(editCell.RowNumber, 3).ToString
                Form7.TextBox5.Text = DataGrid1.Item(editCell.RowNumber, 4).ToString
                Form7.TextBox6.Text = DataGrid1.Item(editCell.RowNumber, 5).ToString
                Form7.TextBox7.Text = DataGrid1.Item(editCell.RowNumber, 6).ToString
                Form7.TextBox8.Text = DataGrid1.Item(editCell.RowNumber, 7).ToString
                Form7.TextBox1.Visible = True
                Form7.TextBox2.Visible = True
                Form7.TextBox3.Visible = True
                Form7.TextBox4.Visible = True
                Form7.TextBox5.Visible = True
                Form7.TextBox6.Visible = True
                Form7.TextBox7.Visible = True
                Form7.TextBox8.Visible = True
            End If
            ' The xyf layout has seven values, so Label8 and TextBox8 are hidden.
            If xianxing = "xyf" Then
                Form7.Label1.Text = "线元起点桩号："
                Form7.Label2.Text = "线元起点X坐标："
                Form7.Label3.Text = "线元起点Y坐标："
                Form7.Label4.Text = "线元终点桩号："
                Form7.Label5.Text = "起点半径（±）："
                Form7.Label6.Text = "终点半径（±）："
                Form7.Label7.Text = "起点切线方位角："
                Form7.Label1.Visible = True
                Form7.Label2.Visible = True
                Form7.Label3.Visible = True
                Form7.Label4.Visible = True
                Form7.Label5.Visible = True
                Form7.Label6.Visible = True
                Form7.Label7.Visible = True
                Form7.Label8.Visible = False
                Form7.TextBox1.Text = DataGrid1.Item(editCell.RowNumber, 0).ToString
                Form7.TextBox2.Text = DataGrid1.Item(editCell.RowNumber, 1).ToString
                Form7.TextBox3.Text = DataGrid1.Item(editCell.RowNumber, 2).ToString
                Form7.TextBox4.Text = DataGrid1.Item(editCell.RowNumber, 3).ToString
                Form7.TextBox5.Text = DataGrid1.Item(editCell.RowNumber, 4).ToString
                Form7.TextBox6.Text = DataGrid1.Item(editCell.RowNumber, 5).ToString
                Form7.TextBox7.Text = DataGrid1.Item(editCell.RowNumber, 6).ToString
                Form7.TextBox1.Visible = True
                Form7.TextBox2.Visible = True
                Form7.TextBox3.Visible = True
                Form7.TextBox4.Visible = True
                Form7.TextBox5.Visible = True
                Form7.TextBox6.Visible = True
                Form7.TextBox7.Visible = True
                Form7.TextBox8.Visible = False
            End If
        End If

        ' 竖曲线 shows three boxes, filled from grid columns 0 to 2.
        If wjmc = "竖曲线" Then
            Form7.Label1.Text = "边坡点桩号："
            Form7.Label2.Text = "变坡点高程："
            Form7.Label3.Text = "竖曲线半径："
            Form7.Label3.Visible = True
            Form7.Label4.Visible = False
            Form7.Label5.Visible = False
            Form7.Label6.Visible = False
            Form7.Label7.Visible = False
            Form7.Label8.Visible = False
            Form7.TextBox1.Text = DataGrid1.Item(editCell.RowNumber, 0).ToString
            Form7.TextBox2.Text = DataGrid1.Item(editCell.RowNumber, 1).ToString
            Form7.TextBox3.Text = DataGrid1.Item(editCell.RowNumber, 2).ToString
            Form7.TextBox1.Visible = True
            Form7.TextBox2.Visible = True
            Form7.TextBox3.Visible = True
            Form7.TextBox4.Visible = False
            Form7.TextBox5.Visible = False
            Form7.TextBox6.Visible = False
            Form7.TextBox7.Visible = False
            Form7.TextBox8.Visible = False
        End If

        ' 水准点 shows two boxes, and boxes 3 to 8 are hidden.
        If wjmc = "水准点" Then
            Form7.Label1.Text = "点 号："
            Form7.Label2.Text = "高 程："
            Form7.Label3.Visible = False
            Form7.Label4.Visible = False
            Form7.Label5.Visible = False
            Form7.Label6.Visible = False
            Form7.Label7.Visible = False
            Form7.Label8.Visible = False
            Form7.TextBox1.Text = DataGrid1.Item(editCell.RowNumber, 0).ToString
            Form7.TextBox2.Text = DataGrid1.Item(editCell.RowNumber, 1).ToString
            Form7.TextBox1.Visible = True
            Form7.TextBox2.Visible = True
            Form7.TextBox3.Visible = False
            Form7.TextBox4.Visible = False
            Form7.TextBox5.Visible = False
            Form7.TextBox6.Visible = False
            Form7.TextBox7.Visible = False
            Form7.TextBox8.Visible = False
        End If

        ' biaoji records the pending action that MenuItem5 checks before rewriting the file. baoch
        ' is cleared here and set to True at the end of MenuItem5.
        biaoji = "edit"
        baoch = False
        Form7.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Deletes the current row after confirmation, then rewrites the whole file from the grid and
    ''' reloads it whenever biaoji is edit, add or shanchu. The rewrite does not depend on the
    ''' answer: after No, a biaoji still holding edit or add from an earlier action still triggers
    ''' it.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If MsgBox("确定要删除这条记录吗？", MsgBoxStyle.YesNo, "警告") = MsgBoxResult.Yes Then
            ' On an empty grid CurrentRowIndex is -1, and the view lookup below throws.
            Dim Dq As Integer = DataGrid1.CurrentRowIndex
            ' The grid shows Dt's default view, which a click on a column header sorts, so the
            ' grid's current row index is a row of that view.
            Dt.Rows.Remove(Dt.DefaultView(Dq).Row)
            ' Refresh makes the grid drop the removed row before its cells are read back below.
            DataGrid1.Refresh()
            biaoji = "shanchu"
            baoch = False
        End If
        ' The rebuild reads cells from DataGrid1 and not from Dt, so rows enter dxd in the grid's
        ' displayed order before any sorting.
        If biaoji = "edit" Or biaoji = "add" Or biaoji = "shanchu" Then
            ' Rows are held from index 1 upward, one for each row of Dt. Row 0 is never used.
            Dim dxd(Dt.Rows.Count, 10) As String
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer

            If wjmc = "平曲线" Then
                If xianxing = "jdf" Then
                    ' Row i of dxd takes grid row i - 1. This local dxd hides the one that xianshi
                    ' fills.
                    For i = 1 To Dt.Rows.Count
                        dxd(i, 0) = DataGrid1.Item(i - 1, 0).ToString
                        dxd(i, 1) = DataGrid1.Item(i - 1, 1).ToString
                        dxd(i, 2) = DataGrid1.Item(i - 1, 2).ToString
                        dxd(i, 3) = DataGrid1.Item(i - 1, 3).ToString
                        dxd(i, 4) = DataGrid1.Item(i - 1, 4).ToString
                        dxd(i, 5) = DataGrid1.Item(i - 1, 5).ToString
                        dxd(i, 6) = DataGrid1.Item(i - 1, 6).ToString
                        dxd(i, 7) = DataGrid1.Item(i - 1, 7).ToString
                    Next i
                    Dim s1, s2, s3, s4, s5, s6, s7, s8 As String
                    ' Bubble sort, ascending on Val of field 0. Example with first fields 300,
                    ' 100, 200: the first pass gives 100, 300, 200 and then 100, 200, 300, and the
                    ' second pass swaps nothing. Val reads only a leading number, so text that
                    ' does not start with digits counts as 0 and sorts first. Only a strict >
                    ' swaps, so equal keys keep their grid order.
                    k = Dt.Rows.Count
                    For i = 1 To k - 1
                        For j = 1 To k - i
                            If Val(dxd(j, 0)) > Val(dxd(j + 1, 0)) Then
                                ' All eight fields of a row are swapped together, so each row
                                ' stays whole.
                                s1 = dxd(j, 0)
                                s2 = dxd(j, 1)
                                s3 = dxd(j, 2)
                                s4 = dxd(j, 3)
                                s5 = dxd(j, 4)
                                s6 = dxd(j, 5)
                                s7 = dxd(j, 6)
                                s8 = dxd(j, 7)
                                dxd(j, 0) = dxd(j + 1, 0)
                                dxd(j, 1) = dxd(j + 1, 1)
                                dxd(j, 2) = dxd(j + 1, 2)
                                dxd(j, 3) = dxd(j + 1, 3)
                                dxd(j, 4) = dxd(j + 1, 4)
                                dxd(j, 5) = dxd(j + 1, 5)
                                dxd(j, 6) = dxd(j + 1, 6)
                                dxd(j, 7) = dxd(j + 1, 7)
                                dxd(j + 1, 0) = s1
                                dxd(j + 1, 1) = s2
                                dxd(j + 1, 2) = s3
                                dxd(j + 1, 3) = s4
                                dxd(j + 1, 4) = s5
                                dxd(j + 1, 5) = s6
                                dxd(j + 1, 6) = s7
                                dxd(j + 1, 7) = s8
                            End If
                        Next j
                    Next i
                    Dim sw As StreamWriter
                    ' False overwrites the file. It is written in GB2312, the encoding xianshi
                    ' reads, as one comma-joined line per row in the sorted order.
                    sw = New StreamWriter(mulu & "\" & xmmc & "\平曲线.ly", False, System.Text.Encoding.GetEncoding("GB2312"))
                    Dim aline As String
                    For k = 1 To Dt.Rows.Count
                        aline = dxd(k, 0) & "," & dxd(k, 1) & "," & dxd(k, 2) & "," & dxd(k, 3) & "," & dxd(k, 4) & "," & dxd(k, 5) & "," & dxd(k, 6) & "," & dxd(k, 7)
                        sw.WriteLine(aline)
                    Next
                    ' Close flushes the buffered lines to disk before xianshi reads the file again
                    ' below.
                    sw.Close()
                End If
                ' Same steps as jdf with seven fields, sorted on the start chainage in field 0.
                If xianxing = "xyf" Then
                    For i = 1 To Dt.Rows.Count
                        dxd(i, 0) = DataGrid1.Item(i - 1, 0).ToString
                        dxd(i, 1) = DataGrid1.Item(i - 1, 1).ToString
                        dxd(i, 2) = DataGrid1.Item(i - 1, 2).ToString
                        dxd(i, 3) = DataGrid1.Item(i - 1, 3).ToString
                        dxd(i, 4) = DataGrid1.Item(i - 1, 4).ToString
                        dxd(i, 5) = DataGrid1.Item(i - 1, 5).ToString
                        dxd(i, 6) = DataGrid1.Item(i - 1, 6).ToString
                    Next i
                    Dim s1, s2, s3, s4, s5, s6, s7 As String
                    k = Dt.Rows.Count
                    For i = 1 To k - 1
                        For j = 1 To k - i
                            If Val(dxd(j, 0)) > Val(dxd(j + 1, 0)) Then
                                s1 = dxd(j, 0)
                                s2 = dxd(j, 1)
                                s3 = dxd(j, 2)
                                s4 = dxd(j, 3)
                                s5 = dxd(j, 4)
                                s6 = dxd(j, 5)
                                s7 = dxd(j, 6)
                                dxd(j, 0) = dxd(j + 1, 0)
                                dxd(j, 1) = dxd(j + 1, 1)
                                dxd(j, 2) = dxd(j + 1, 2)
                                dxd(j, 3) = dxd(j + 1, 3)
                                dxd(j, 4) = dxd(j + 1, 4)
                                dxd(j, 5) = dxd(j + 1, 5)
                                dxd(j, 6) = dxd(j + 1, 6)
                                dxd(j + 1, 0) = s1
                                dxd(j + 1, 1) = s2
                                dxd(j + 1, 2) = s3
                                dxd(j + 1, 3) = s4
                                dxd(j + 1, 4) = s5
                                dxd(j + 1, 5) = s6
                                dxd(j + 1, 6) = s7
                            End If
                        Next j
                    Next i
                    Dim sw As StreamWriter
                    sw = New StreamWriter(mulu & "\" & xmmc & "\平曲线.ly", False, System.Text.Encoding.GetEncoding("GB2312"))
                    Dim aline As String
                    For k = 1 To Dt.Rows.Count
                        aline = dxd(k, 0) & "," & dxd(k, 1) & "," & dxd(k, 2) & "," & dxd(k, 3) & "," & dxd(k, 4) & "," & dxd(k, 5) & "," & dxd(k, 6)
                        sw.WriteLine(aline)
                    Next
                    sw.Close()
                End If
            End If
            ' 导线点 rows are written in grid order without sorting.
            If wjmc = "导线点" Then
                For i = 1 To Dt.Rows.Count
                    dxd(i, 0) = DataGrid1.Item(i - 1, 0).ToString
                    dxd(i, 1) = DataGrid1.Item(i - 1, 1).ToString
                    dxd(i, 2) = DataGrid1.Item(i - 1, 2).ToString
                Next i
                Dim sw As StreamWriter
                sw = New StreamWriter(mulu & "\" & xmmc & "\导线点.ly", False, System.Text.Encoding.GetEncoding("GB2312"))
                Dim aline As String
                For k = 1 To Dt.Rows.Count
                    aline = dxd(k, 0) & "," & dxd(k, 1) & "," & dxd(k, 2)
                    sw.WriteLine(aline)
                Next
                sw.Close()
            End If
            ' 竖曲线 rows are sorted on the grade-change chainage with the same bubble sort, using n
            ' as the row count.
            If wjmc = "竖曲线" Then
                For i = 1 To Dt.Rows.Count
                    dxd(i, 0) = DataGrid1.Item(i - 1, 0).ToString
                    dxd(i, 1) = DataGrid1.Item(i - 1, 1).ToString
                    dxd(i, 2) = DataGrid1.Item(i - 1, 2).ToString
                Next i
                Dim s1, s2, s3 As String
                Dim n As Integer
                n = Dt.Rows.Count
                For i = 1 To n - 1
                    For j = 1 To n - i
                        If Val(dxd(j, 0)) > Val(dxd(j + 1, 0)) Then
                            s1 = dxd(j, 0)
                            s2 = dxd(j, 1)
                            s3 = dxd(j, 2)
                            dxd(j, 0) = dxd(j + 1, 0)
                            dxd(j, 1) = dxd(j + 1, 1)
                            dxd(j, 2) = dxd(j + 1, 2)
                            dxd(j + 1, 0) = s1
                            dxd(j + 1, 1) = s2
                            dxd(j + 1, 2) = s3
                        End If
                    Next j
                Next i
                Dim sw As StreamWriter
                sw = New StreamWriter(mulu & "\" & xmmc & "\竖曲线.ly", False, System.Text.Encoding.GetEncoding("GB2312"))
                Dim aline As String
                For k = 1 To Dt.Rows.Count
                    aline = dxd(k, 0) & "," & dxd(k, 1) & "," & dxd(k, 2)
                    sw.WriteLine(aline)
                Next
                sw.Close()
            End If
            ' 水准点 rows, like 导线点, keep grid order.
            If wjmc = "水准点" Then
                For i = 1 To Dt.Rows.Count
                    dxd(i, 0) = DataGrid1.Item(i - 1, 0).ToString
                    dxd(i, 1) = DataGrid1.Item(i - 1, 1).ToString
                Next i
                Dim sw As StreamWriter
                sw = New StreamWriter(mulu & "\" & xmmc & "\水准点.ly", False, System.Text.Encoding.GetEncoding("GB2312"))
                Dim aline As String
                For k = 1 To Dt.Rows.Count
                    aline = dxd(k, 0) & "," & dxd(k, 1)
                    sw.WriteLine(aline)
                Next
                sw.Close()
            End If
            ' Dt is taken back from the grid's source and emptied from the last row down, for the
            ' reason given in MenuItem2. xianshi then refills it from the file just written, so
            ' Dt's rows follow the file's order.
            Dt = DataGrid1.DataSource
            Dim j4 As Integer
            For j4 = Dt.Rows.Count To 1 Step -1
                Dt.Rows.Item(j4 - 1).Delete()
            Next j4
            xianshi()
        End If
        ' baoch becomes True whether or not a row was deleted or the file rewritten.
        baoch = True
    End Sub
    ''' <summary>
    ''' Prepares Form7 for a new row of the current file type with empty boxes, sets biaoji to add
    ''' and hides this form. For the xyf layout it also pre-fills the new element's start from the
    ''' end of the last stored element.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If wjmc = "导线点" Then
            Form7.Label1.Text = "点 号："
            Form7.Label2.Text = "X坐标："
            Form7.Label3.Text = "Y坐标："
            Form7.Label3.Visible = True
            Form7.Label4.Visible = False
            Form7.Label5.Visible = False
            Form7.Label6.Visible = False
            Form7.Label7.Visible = False
            Form7.Label8.Visible = False
            Form7.TextBox1.Text = ""
            Form7.TextBox2.Text = ""
            Form7.TextBox3.Text = ""
            Form7.TextBox1.Visible = True
            Form7.TextBox2.Visible = True
            Form7.TextBox3.Visible = True
            Form7.TextBox4.Visible = False
            Form7.TextBox5.Visible = False
            Form7.TextBox6.Visible = False
            Form7.TextBox7.Visible = False
            Form7.TextBox8.Visible = False
        End If

        If wjmc = "平曲线" Then
            If xianxing = "jdf" Then
                Form7.Label1.Text = "交点桩号："
                Form7.Label2.Text = "交点X坐标："
                Form7.Label3.Text = "交点Y坐标："
                Form7.Label4.Text = "Ls1："
                Form7.Label5.Text = "Ls2："
                Form7.Label6.Text = "半径R："
                Form7.Label7.Text = "偏角："
                Form7.Label8.Text = "切线方位角："
                Form7.Label1.Visible = True
                Form7.Label2.Visible = True
                Form7.Label3.Visible = True
                Form7.Label4.Visible = True
                Form7.Label5.Visible = True
                Form7.Label6.Visible = True
                Form7.Label7.Visible = True
                Form7.Label8.Visible = True
                Form7.TextBox1.Text = ""
                Form7.TextBox2.Text = ""
                Form7.TextBox3.Text = ""
                Form7.TextBox4.Text = ""
                Form7.TextBox5.Text = ""
                Form7.TextBox6.Text = ""
                Form7.TextBox7.Text = ""
                Form7.TextBox8.Text = ""
                Form7.TextBox1.Visible = True
                Form7.TextBox2.Visible = True
                Form7.TextBox3.Visible = True
                Form7.TextBox4.Visible = True
                Form7.TextBox5.Visible = True
                Form7.TextBox6.Visible = True
                Form7.TextBox7.Visible = True
                Form7.TextBox8.Visible = True
            End If
            If xianxing = "xyf" Then
                Form7.Label1.Text = "线元起点桩号："
                Form7.Label2.Text = "线元起点X坐标："
                Form7.Label3.Text = "线元起点Y坐标："
                Form7.Label4.Text = "线元终点桩号："
                Form7.Label5.Text = "起点半径（±）："
                Form7.Label6.Text = "终点半径（±）："
                Form7.Label7.Text = "起点切线方位角："
                Form7.Label1.Visible = True
                Form7.Label2.Visible = True
                Form7.Label3.Visible = True
                Form7.Label4.Visible = True
                Form7.Label5.Visible = True
                Form7.Label6.Visible = True
                Form7.Label7.Visible = True
                Form7.Label8.Visible = False
                Form7.TextBox1.Text = ""
                Form7.TextBox2.Text = ""
                Form7.TextBox3.Text = ""
                Form7.TextBox4.Text = ""
                Form7.TextBox5.Text = ""
                Form7.TextBox6.Text = ""
                Form7.TextBox7.Text = ""
                Form7.TextBox8.Text = ""
                Form7.TextBox1.Visible = True
                Form7.TextBox2.Visible = True
                Form7.TextBox3.Visible = True
                Form7.TextBox4.Visible = True
                Form7.TextBox5.Visible = True
                Form7.TextBox6.Visible = True
                Form7.TextBox7.Visible = True
                Form7.TextBox8.Visible = False
                ' Dt is taken from the grid's source, which is the table xianshi filled and bound.
                Dt = DataGrid1.DataSource
                Dim rj As Integer
                rj = Dt.Rows.Count
                ' With no rows, the xyf boxes stay empty for the user to fill.
                If rj > 0 Then
                    rj = rj - 1
                    ' DKa, DKb, Xa, Ya, Ca, Ra and Rb are all assigned from Dt's last row, the last
                    ' stored whatever order the grid shows, before ZBJS is called below. The columns
                    ' run start chainage, X, Y, end chainage, start radius, end radius, azimuth.
                    DKa = Val(Dt.Rows(rj)(0).ToString)
                    DKb = Val(Dt.Rows(rj)(3).ToString)
                    Xa = Val(Dt.Rows(rj)(1).ToString)
                    Ya = Val(Dt.Rows(rj)(2).ToString)
                    Ca = Val(Dt.Rows(rj)(6).ToString)
                    Dim degs, degm, degf As Double
                    Dim degd As Double
                    ' Ca is stored as DDD.MMSS, not as decimal degrees. It is split into whole
                    ' degrees, minutes and seconds and then turned into radians. Example: 123.4530
                    ' gives 123, 45 minutes and 30 seconds, so 123 + 45/60 + 30/3600 = 123.758333
                    ' degrees, about 2.16 radians.
                    degs = Fix(Ca)
                    degd = (Ca - degs) * 100
                    degf = Fix(degd)
                    degm = (degd - degf) * 100
                    f = degs + degf / 60 + degm / 3600
                    Ca = f * pi / 180
                    Ra = Val(Dt.Rows(rj)(4).ToString)
                    Rb = Val(Dt.Rows(rj)(5).ToString)
                    ' dki is the last element's end chainage. ZBJS is called at it with codes 1
                    ' and 2 for the values shown as X and Y, and with code 3 for a value that the
                    ' next lines convert from radians to degrees.
                    dki = DKb
                    x = ZBJS(dki, 1)
                    y = ZBJS(dki, 2)
                    j = ZBJS(dki, 3)
                    j = j * 180 / pi
                    ' Brings the degrees into range: a value above 360 loses 360 as often as
                    ' needed, and a negative one gains 360 once. Example: 400 becomes 40 and -10
                    ' becomes 350, while exactly 360 is kept.
                    Do While j > 360
                        j = j - 360
                    Loop
                    If j < 0 Then
                        j = j + 360
                    End If
                    Dim mdegf As Integer
                    Dim vdegf, signa, psigna As Decimal
                    Dim szdegs, szdegf, sztwodigf As String
                    ' The azimuth is written back in the same DDD.MMSS form. Minutes and seconds
                    ' are padded to two digits, and so are the hundredths of a second but for 0.
                    ' Example: 45.5125 degrees gives "45", then 30.75 minutes gives "30", then 45
                    ' seconds gives "45", with hundredths 0, so the text is "45.30450". The degree
                    ' part is cut from the string form of j at ".", so this relies on "." being
                    ' the decimal separator.
                    If Int(j) <> j Then
                        mdegf = InStr(j, ".") - 1
                        szdegs = Mid(j, 1, mdegf)
                    Else
                        szdegs = j
                    End If
                    ' vdegf is the fraction of a degree expressed in minutes, and psigna below is
                    ' the fraction of a minute expressed in seconds.
                    vdegf = (Val(j) - Val(szdegs)) * 60
                    szdegf = Int(vdegf)
                    If szdegf = 0 Then
                        feng = "00"
                    End If
                    If szdegf <> 0 And szdegf < 10 Then
                        feng = "0" & szdegf
                    End If
                    If szdegf > 9 Then
                        feng = szdegf
                    End If
                    psigna = (Val(vdegf) - Val(szdegf)) * 60
                    signa = Int(psigna)
                    If signa = 0 Then
                        miao = "00"
                    End If
                    If signa <> 0 And signa < 10 Then
                        miao = "0" & signa
                    End If
                    If signa > 9 Then
                        miao = signa
                    End If
                    sztwodigf = (Val(psigna) - Val(signa)) * 100
                    sztwodigf = Int(sztwodigf)
                    If sztwodigf <> 0 And sztwodigf < 10 Then
                        sztwodigf = "0" & sztwodigf
                    End If

                    strjiaodu = szdegs & "." & feng & miao & sztwodigf
                    ' The new element starts where the last one ended: its end chainage, the
                    ' computed X and Y to three decimals, and its end radius as the new start
                    ' radius. The new end chainage and end radius are left for the user.
                    Form7.TextBox1.Text = Dt.Rows(rj)(3).ToString
                    Form7.TextBox2.Text = Format(x, "0.000")
                    Form7.TextBox3.Text = Format(y, "0.000")
                    Form7.TextBox4.Text = ""
                    Form7.TextBox5.Text = Dt.Rows(rj)(5).ToString
                    Form7.TextBox6.Text = ""
                    Form7.TextBox7.Text = strjiaodu

                End If
            End If
        End If

        If wjmc = "竖曲线" Then
            Form7.Label1.Text = "边坡点桩号："
            Form7.Label2.Text = "变坡点高程："
            Form7.Label3.Text = "竖曲线半径："
            Form7.Label3.Visible = True
            Form7.Label4.Visible = False
            Form7.Label5.Visible = False
            Form7.Label6.Visible = False
            Form7.Label7.Visible = False
            Form7.Label8.Visible = False
            Form7.TextBox1.Text = ""
            Form7.TextBox2.Text = ""
            Form7.TextBox3.Text = ""
            Form7.TextBox1.Visible = True
            Form7.TextBox2.Visible = True
            Form7.TextBox3.Visible = True
            Form7.TextBox4.Visible = False
            Form7.TextBox5.Visible = False
            Form7.TextBox6.Visible = False
            Form7.TextBox7.Visible = False
            Form7.TextBox8.Visible = False
        End If

        If wjmc = "水准点" Then
            Form7.Label1.Text = "点 号："
            Form7.Label2.Text = "高 程："
            Form7.Label3.Visible = False
            Form7.Label4.Visible = False
            Form7.Label5.Visible = False
            Form7.Label6.Visible = False
            Form7.Label7.Visible = False
            Form7.Label8.Visible = False
            Form7.TextBox1.Text = ""
            Form7.TextBox2.Text = ""
            Form7.TextBox1.Visible = True
            Form7.TextBox2.Visible = True
            Form7.TextBox3.Visible = False
            Form7.TextBox4.Visible = False
            Form7.TextBox5.Visible = False
            Form7.TextBox6.Visible = False
            Form7.TextBox7.Visible = False
            Form7.TextBox8.Visible = False
        End If

        ' biaoji makes MenuItem5 rewrite the file, and baoch is cleared as in MenuItem3.
        biaoji = "add"
        baoch = False
        Form7.Show()
        Me.Hide()
    End Sub

End Class
