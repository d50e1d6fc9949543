''' <summary>
''' Loads the horizontal-curve (平曲线) file into the shared DataTable Dt and hands it to Form4 for
''' display. On Button1, the checked radio button picks one of two column layouts and records it in
''' xianxing as "jdf" or "xyf". The file mulu\xmmc\wjmc.ly is then read as GB2312 text, and each
''' non-empty line is split on commas into the shared pqx array and into a new row of Dt. Button2
''' and closing the window both return to Form3.
''' </summary>
Public Class Form8


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Only the 平曲线 file is parsed; for any other wjmc no columns or rows are added, and Dt is
        ' bound to Form4 as it already stands.
        If wjmc = "平曲线" Then
            If RadioButton1.Checked = True Then
                xianxing = "jdf"
                Dim colArray(7) As DataColumn
                colArray(0) = New DataColumn("交点桩号", System.Type.GetType("System.String"))
                colArray(1) = New DataColumn("交点X坐标", System.Type.GetType("System.String"))
                colArray(2) = New DataColumn("交点Y坐标", System.Type.GetType("System.String"))
                colArray(3) = New DataColumn("Ls1", System.Type.GetType("System.String"))
                colArray(4) = New DataColumn("Ls2", System.Type.GetType("System.String"))
                colArray(5) = New DataColumn("半径", System.Type.GetType("System.String"))
                colArray(6) = New DataColumn("偏角", System.Type.GetType("System.String"))
                colArray(7) = New DataColumn("切线方位角", System.Type.GetType("System.String"))
                ' Dt is shared module state and is not cleared here, so it must not already hold
                ' columns with these names when this runs.
                Dt.Columns.AddRange(colArray)

                ' i is the pqx row index and counts every line read, blank ones included, so row i
                ' of pqx matches line i of the file; pqx has rows 0 to 100.
                i = 0
                j = 0
                Dim Dr As DataRow
                Using sr As IO.StreamReader = New IO.StreamReader(mulu & "\" & xmmc & "\" & wjmc & ".ly", System.Text.Encoding.GetEncoding("GB2312"))
                Dim aline As String
                Do While sr.Peek <> -1
                    aline = sr.ReadLine
                    If aline <> "" Then
                        If wjmc = "平曲线" Then
                            ' Split returns a fresh array that replaces lspqx, so a line needs at
                            ' least eight comma-separated fields or lspqx(j) goes out of range;
                            ' extra fields are ignored. For example "1000,100,200,0,0,0,0,0" fills
                            ' pqx(i,0) to pqx(i,7).
                            lspqx = Split(aline, ",")
                            For j = 0 To 7
                                pqx(i, j) = lspqx(j)
                            Next
                            Dr = Dt.NewRow()
                            Dr.Item("交点桩号") = pqx(i, 0)
                            Dr.Item("交点X坐标") = pqx(i, 1)
                            Dr.Item("交点Y坐标") = pqx(i, 2)
                            Dr.Item("Ls1") = pqx(i, 3)
                            Dr.Item("Ls2") = pqx(i, 4)
                            Dr.Item("半径") = pqx(i, 5)
                            Dr.Item("偏角") = pqx(i, 6)
                            Dr.Item("切线方位角") = pqx(i, 7)
                            Dt.Rows.Add(Dr)
                        End If
                    End If
                    i = i + 1
                    j = 0
                Loop
                End Using
            End If
            If RadioButton2.Checked = True Then
                xianxing = "xyf"
                Dim colArray(6) As DataColumn
                colArray(0) = New DataColumn("起点桩号", System.Type.GetType("System.String"))
                colArray(1) = New DataColumn("起点X坐标", System.Type.GetType("System.String"))
                colArray(2) = New DataColumn("起点Y坐标", System.Type.GetType("System.String"))
                colArray(3) = New DataColumn("终点桩号", System.Type.GetType("System.String"))
                colArray(4) = New DataColumn("起点半径（±）", System.Type.GetType("System.String"))
                colArray(5) = New DataColumn("终点半径（±）", System.Type.GetType("System.String"))
                colArray(6) = New DataColumn("切线方位角", System.Type.GetType("System.String"))
                Dt.Columns.AddRange(colArray)

                i = 0
                j = 0
                Dim Dr As DataRow
                Using sr As IO.StreamReader = New IO.StreamReader(mulu & "\" & xmmc & "\" & wjmc & ".ly", System.Text.Encoding.GetEncoding("GB2312"))
                Dim aline As String
                Do While sr.Peek <> -1
                    aline = sr.ReadLine
                    If aline <> "" Then
                        If wjmc = "平曲线" Then
                            ' Same parsing as the intersection-point layout, but only the first
                            ' seven fields are used, so a line needs at least seven.
                            lspqx = Split(aline, ",")
                            For j = 0 To 6
                                pqx(i, j) = lspqx(j)
                            Next
                            Dr = Dt.NewRow()
                            Dr.Item("起点桩号") = pqx(i, 0)
                            Dr.Item("起点X坐标") = pqx(i, 1)
                            Dr.Item("起点Y坐标") = pqx(i, 2)
                            Dr.Item("终点桩号") = pqx(i, 3)
                            Dr.Item("起点半径（±）") = pqx(i, 4)
                            Dr.Item("终点半径（±）") = pqx(i, 5)
                            Dr.Item("切线方位角") = pqx(i, 6)
                            Dt.Rows.Add(Dr)
                        End If
                    End If
                    i = i + 1
                    j = 0
                Loop
                End Using
            End If
        End If
        Form4.DataGrid1.DataSource = Dt
        Form4.Show()
        Me.Hide()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Form3.Show()
        Me.Hide()
    End Sub

    Private Sub Form8_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the close keeps this instance alive and only hides it, so later Show calls
        ' reuse it with its radio-button state.
        e.Cancel = True
        Form3.Show()
        Me.Hide()
    End Sub
End Class
