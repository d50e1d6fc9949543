' Computes coordinates for a station on a route, either the centre stake or a left or right side
' stake at a given skew angle and offset, and shows them in the form's text boxes. js2 works along
' a single straight segment held in lspqx, while js3 finds the element in the pqx table that
' contains the station and takes the centre point and direction from ZBJS. Both then pass the
' stake to jszjd for distance and angle text measured from czx, czy, and show the forward
' direction in degrees, minutes and seconds. Both then set k to the station and call gcjs. A
' centre-stake result is also copied into Form5: into its first coordinate pair while both of
' those boxes are empty, and into its second pair otherwise.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

#Region "主窗体计算各函数"

    ''' <summary>
    ''' Reads the segment's start station and its start and end coordinates from lspqx; the distance
    ''' stepped along the line is dki minus that start station.
    ''' </summary>
    Sub js2()
        '计算过渡段两侧边桩坐标-------------------------------
        '计算过渡段左边桩的坐标
        '将lspqx中的数据赋给局部变量,以便后续主程序调用
        kaishi = Val(lspqx(0))
        qidian_x = Val(lspqx(1))
        qidian_y = Val(lspqx(2))
        zongd_x = Val(lspqx(3))
        zongd_y = Val(lspqx(4))

        '计算坐标的流量----------------------------------------

        If TextBox9.Text = "" Then
            bzjuli = 0
        Else
            bzjuli = Val(TextBox9.Text)
        End If
        Dim jiao As Double
        If TextBox8.Text <> "" Then
            jiao = Val(TextBox8.Text)
        End If
        ' zbfs gets both endpoints before jsfwj is read below as the line's forward direction in
        ' degrees.
        Call zbfs(qidian_x, qidian_y, zongd_x, zongd_y)
        '检查输入的斜交角度是否有问题
        If ComboBox3.Text <> "中心桩" Then
            ' Side stakes need a right-hand angle strictly between 0 and 180 degrees; the centre
            ' stake skips this check, so an empty or zero angle is accepted there.
            If jiao >= 180 Or jiao <= 0 Then
                MsgBox("你输入的斜交角度有问题！" & vbCrLf & "请重新输入前进方向的右角。", MsgBoxStyle.Question, "输入数据出错")
                Exit Sub
            End If
        End If
        Dim fwj As Double
        Dim fwjzy As Double

        ' fwj is the right-side direction and fwjzy the opposite one; for example jsfwj 30 and
        ' jiao 90 give fwj 120 and fwjzy -60, which is wrapped to 300. Only negative values of
        ' fwjzy are wrapped.
        If (jiao > 0 And jiao < 180) Then

            fwj = jsfwj + jiao
            fwjzy = fwj - 180
            If fwjzy < 0 Then
                fwjzy += 360
            End If
        End If

        Dim licheng As Double
        licheng = dki
        '计算中桩-------------------------------------
        Call zbzs(qidian_x, qidian_y, jsfwj, licheng - kaishi)
        zx2 = jsx
        zy2 = jsy

        '求左右桩的坐标
        If ComboBox3.Text = "中心桩" Then
            ' Rounds to the nearest 1/jingdu; with jingdu 1000, 12.34567 becomes
            ' Int(12346.17)/1000 = 12.346.
            TextBox12.Text = Int(jsx * jingdu + 0.5) / jingdu
            TextBox13.Text = Int(jsy * jingdu + 0.5) / jingdu
            '添加右边桩向左边桩一样,将中桩坐标复制到表单控件中.
            If Form5.TextBox3.Text = "" And Form5.TextBox4.Text = "" Then
                Form5.TextBox3.Text = TextBox12.Text
                Form5.TextBox4.Text = TextBox13.Text
            Else
                Form5.TextBox5.Text = TextBox12.Text
                Form5.TextBox6.Text = TextBox13.Text
            End If
            '添加结束-------------------------------------
        End If
        ' Side stakes are computed only for a positive offset; the left stake steps along fwjzy
        ' and the right stake along fwj.
        If bzjuli > 0 Then
            If ComboBox3.Text = "左边桩" Then
                Call zbzs(zx2, zy2, fwjzy, bzjuli)
                zbx = Int(jsx * jingdu + 0.5) / jingdu
                zby = Int(jsy * jingdu + 0.5) / jingdu
                TextBox12.Text = zbx
                TextBox13.Text = zby
            End If
            If ComboBox3.Text = "右边桩" Then
                Call zbzs(zx2, zy2, fwj, bzjuli)
                ybx = Int(jsx * jingdu + 0.5) / jingdu
                yby = Int(jsy * jingdu + 0.5) / jingdu
                TextBox12.Text = ybx
                TextBox13.Text = yby
            End If

        End If

        '计算桩号坐标结束,调用子程序计算偏距----------------------------------
        x0 = czx
        y0 = czy
        x1 = Val(TextBox12.Text)
        y1 = Val(TextBox13.Text)
        ' jszjd works from x0, y0 to x1, y1 and fills strjuli and strjiaodu; it runs even when
        ' TextBox1 or TextBox2 is empty, but its results are then not shown.
        Call jszjd()
        If TextBox1.Text = "" Or TextBox2.Text = "" Then
            TextBox11.Text = ""
            TextBox10.Text = ""
        Else
            TextBox11.Text = strjuli
            TextBox10.Text = strjiaodu
        End If

        '计算前进方向
        k = licheng
        If jsfwj < 0 Then
            jsfwj = jsfwj + 360
        End If
        If jsfwj > 360 Then
            jsfwj = jsfwj - 360
        End If
        ' Formats decimal degrees as degrees, minutes and seconds: 123.5125 gives 123°, then 30.75
        ' minutes so 30′, then 0.75 × 60 = 45″, with seconds rounded to two places.
        TextBox23.Text = Int(jsfwj) & "°" & Int((jsfwj - Int(jsfwj)) * 60) & "′" & Math.Round(((jsfwj - Int(jsfwj)) * 60 - Int((jsfwj - Int(jsfwj)) * 60)) * 60, 2) & "″"
        Call gcjs()

        '----------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Finds the pqx row whose start station (column 0) and end station (column 3) bracket dki and
    ''' computes the stake from that element; the overall range check uses the first row's start and
    ''' the last row's end.
    ''' </summary>
    Sub js3()
        '求边桩偏距
        If TextBox9.Text = "" Then
            bzjuli = 0
        End If
        jiao = Val(TextBox8.Text)
        a = bzjuli
        kaishi = Val(pqx(0, 0))
        '设置结束桩号.
        jieshu = Val(pqx(pqxgeshu - 1, 3))
        If dki >= kaishi And dki <= jieshu Then
            ' Rows are scanned in order and Exit Sub stops at the first match, so a station equal
            ' to one row's end and the next row's start uses the earlier row. If dki is within the
            ' overall range but falls in no row, nothing is updated.
            For i = 0 To pqxgeshu - 1
                If dki >= Val(pqx(i, 0)) And dki <= Val(pqx(i, 3)) Then
                    DKa = Val(pqx(i, 0))
                    DKb = Val(pqx(i, 3))
                    Xa = Val(pqx(i, 1))
                    Ya = Val(pqx(i, 2))
                    Ca = Val(pqx(i, 6))
                    Dim du, fens, fen, miao As Double
                    ' Column 6 is read as packed degrees.minutesseconds: 30.1530 gives du 30, fen
                    ' 15 and miao 30, so f = 30 + 15/60 + 30/3600 ≈ 30.2583 degrees, which is then
                    ' converted to radians.
                    du = Fix(Ca)
                    fens = (Ca - du) * 100
                    fen = Fix(fens)
                    miao = (fens - fen) * 100
                    f = du + fen / 60 + miao / 3600
                    Ca = f * Math.PI / 180
                    Ra = Val(pqx(i, 4))
                    Rb = Val(pqx(i, 5))
                    '调用子程序计算
                    '求中桩坐标
                    ' The third call returns a direction in radians, as the conversion near the
                    ' end shows.
                    x = ZBJS(dki, 1)
                    y = ZBJS(dki, 2)
                    j = ZBJS(dki, 3)
                    '调用右边桩标坐标---------------------
                    c = jiao * Math.PI / 180
                    bzjuli = Val(TextBox9.Text)
                    a = bzjuli
                    If ComboBox3.Text = "中心桩" Then
                        '调用坐标取整子程序,复制到表单控件中
                        x = Format(x, "0.000")
                        y = Format(y, "0.000")
                        TextBox12.Text = x
                        TextBox13.Text = y
                        '添加左边桩向右边桩一样,将中桩坐标复制到表单控件中.
                        If Form5.TextBox3.Text = "" And Form5.TextBox4.Text = "" Then
                            Form5.TextBox3.Text = TextBox12.Text
                            Form5.TextBox4.Text = TextBox13.Text
                        Else
                            Form5.TextBox5.Text = TextBox12.Text
                            Form5.TextBox6.Text = TextBox13.Text
                        End If
                        '添加结束-------------------------------------
                    End If
                    If bzjuli > 0 Then
                        If ComboBox3.Text = "左边桩" Then
                            ' The left and right stakes lie at distance a on opposite sides of the
                            ' centre point, along direction j + c.
                            zbx = x - a * Math.Cos(j + c)
                            zby = y - a * Math.Sin(j + c)
                            zbx = Format(zbx, "0.000")

                            zby = Format(zby, "0.000")
                            TextBox12.Text = zbx
                            TextBox13.Text = zby

                        End If
                        If ComboBox3.Text = "右边桩" Then
                            ybx = x + a * Math.Cos(j + c)
                            yby = y + a * Math.Sin(j + c)
                            ybx = Format(ybx, "0.000")

                            yby = Format(yby, "0.000")
                            TextBox12.Text = ybx
                            TextBox13.Text = yby

                        End If
                    End If
                    '计算桩号坐标结束,调用子程序计算偏距----------------------------------
                    x0 = czx
                    y0 = czy
                    x1 = Val(TextBox12.Text)
                    y1 = Val(TextBox13.Text)
                    Call jszjd()
                    If TextBox1.Text = "" Or TextBox2.Text = "" Then
                        TextBox11.Text = ""
                        TextBox10.Text = ""
                    Else
                        TextBox11.Text = strjuli
                        TextBox10.Text = strjiaodu
                    End If
                    '------------------------------------------------


                    j = j * 180 / Math.PI
                    Do While j > 360
                        j = j - 360
                    Loop
                    If j < 0 Then
                        j = j + 360
                    End If
                    TextBox23.Text = Int(j) & "°" & Int((j - Int(j)) * 60) & "′" & Math.Round(((j - Int(j)) * 60 - Int((j - Int(j)) * 60)) * 60, 2) & "″"


                    k = dki
                    Call gcjs()
                    Exit Sub
                End If
            Next
        Else
            MsgBox("桩号超出范围")
            Exit Sub
        End If

    End Sub

#End Region

End Class
