' Computes stake coordinates and design elevations along a road alignment. js22 stakes one
' chainage on a straight line between two points. js11 first turns every horizontal curve into a
' row of the yaoshu key-point table, then finds the segment holding dki and calls jsz11, jsh11,
' jsyqxx, jsh22 or jsz22. Each of those sets x, y and jffw, reuses l as the stake direction, and
' unless fsdk is set calls zbxss, which runs bzzb and then gcjss. gcjss reads the chainage from k
' and overwrites it, so callers reread dki afterwards.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stakes chainage dki on a straight line. lspqx supplies the start chainage and the start and
    ''' end points. zbfs is given the two points, and jsfwj, read after it, serves as the forward
    ''' azimuth. The centre comes from zbzs stepping dki - kaishi from the start point, and side
    ''' stakes are stepped from that centre.
    ''' </summary>
    Public Sub js22()
        kaishi = Val(lspqx(0))
        qidian_x = Val(lspqx(1))
        qidian_y = Val(lspqx(2))
        zongd_x = Val(lspqx(3))
        zongd_y = Val(lspqx(4))
        ' An empty box gives no side stakes, since they are made only when bzjuli > 0.
        If TextBox27.Text = "" Then
            bzjuli = 0
        Else
            bzjuli = Val(TextBox27.Text)
        End If
        Dim xiejiaojiaodu As Double
        ' Left blank, the angle stays 0, which the check below rejects unless only the centre
        ' stake is wanted.
        If TextBox26.Text <> "" Then
            xiejiaojiaodu = Val(TextBox26.Text)
        End If

        zbfs(qidian_x, qidian_y, zongd_x, zongd_y)

        If ComboBox5.Text <> "中心桩" Then
            ' The angle is measured to the right of forward travel and must lie strictly between 0
            ' and 180; 90 gives a square cross-section.
            If xiejiaojiaodu >= 180 Or xiejiaojiaodu <= 0 Then
                MsgBox("你输入的斜交角度有问题！" & vbCrLf & "请重新输入前进方向的右角。", vbOKOnly + vbQuestion, "输入数据出错")

                Exit Sub
            End If
        End If

        Dim fwj, fwjzy As Double
        ' fwj is the stake direction on the right of forward travel; fwjzy is the opposite side.
        If xiejiaojiaodu > 0 And xiejiaojiaodu < 180 Then
            ' Example: jsfwj 350 and angle 90 give fwj = 440 and fwjzy = 260.
            fwj = jsfwj + xiejiaojiaodu

            fwjzy = fwj - 180

            If fwjzy < 0 Then
                fwjzy = fwjzy + 360
            End If

        End If

        Dim licheng As Double = dki
        ' zbzs leaves its result in jsx, jsy.
        zbzs(qidian_x, qidian_y, jsfwj, licheng - kaishi)

        ' The centre is saved here because each later zbzs call overwrites jsx, jsy.
        zx2 = jsx
        zy2 = jsy

        ' The centre goes into every row, 中心桩 or 中边桩. Rounds to 1/jingdu. Example: jingdu =
        ' 1000 turns 123.4567 into 123.457. Int floors, so halves round toward +infinity.
        x = Int(jsx * jingdu + 0.5) / jingdu
        y = Int(jsy * jingdu + 0.5) / jingdu

        If bzjuli > 0 Then
            If ComboBox5.Text = "中边桩" Then

                ' The left stake is stepped bzjuli from the saved centre along fwjzy.
                zbzs(zx2, zy2, fwjzy, bzjuli)

                zbx = Int(jsx * jingdu + 0.5) / jingdu
                zby = Int(jsy * jingdu + 0.5) / jingdu

            End If
            If ComboBox5.Text = "中边桩" Then
                ' The right stake is stepped along fwj.
                zbzs(zx2, zy2, fwj, bzjuli)
                ybx = Int(jsx * jingdu + 0.5) / jingdu
                yby = Int(jsy * jingdu + 0.5) / jingdu
            End If
        End If
        'bz20060521 end

        k = licheng
        ' gcjss takes its chainage from k, so k must be set first.
        gcjss()
    End Sub

    ''' <summary>
    ''' Builds the yaoshu row for each curve in pqx. Then, if TextBox28 has text, it finds where dki
    ''' falls and calls that segment's routine.
    ''' </summary>
    Public Sub js11()
        'bz20060522
        c = Val(TextBox26.Text)
        Dim dfduo, fenzhong, fenzhongz, miaoshu As Decimal
        ' TextBox26 holds the angle as D.MMSS. Example 30.1530: dfduo 30, fenzhong 15.30,
        ' fenzhongz 15, miaoshu 30, so c = 30 + 15/60 + 30/3600 = 30.2583 degrees.
        dfduo = Fix(c)                              '度
        fenzhong = Val(c - dfduo) * 100             '分钟
        fenzhongz = Fix(fenzhong)                   'C 种用z 加以区分
        miaoshu = Val(fenzhong - fenzhongz) * 100   '秒
        c = dfduo + (fenzhongz / 60) + (miaoshu / 3600)
        bzjuli = Val(TextBox27.Text)  'bz20060521
        quxianshu = pqxgeshu
        Dim qxxh As Integer
        ' pqx columns: 0 JD chainage, 1-2 JD coordinates, 3 entry transition s, 4 exit transition
        ' qxh, 5 radius, 6 deflection, 7 entry azimuth, 8 g, the sign applied to every lateral
        ' offset.
        For qxxh = 0 To quxianshu - 1
            jdzh = pqx(qxxh, 0)
            jdx = pqx(qxxh, 1)
            jdy = pqx(qxxh, 2)
            r = pqx(qxxh, 5)
            q = pqx(qxxh, 6)   ' 转角
            s = pqx(qxxh, 3)
            qxh = pqx(qxxh, 4)
            fwj = pqx(qxxh, 7)
            g = pqx(qxxh, 8)

            ' q and fwj use the same D.MMSS conversion as c.
            dfduo = Fix(q)                              '度
            fenzhong = Val(q - dfduo) * 100             '分钟
            fenzhongz = Fix(fenzhong)                   'C 种用z 加以区分
            miaoshu = Val(fenzhong - fenzhongz) * 100   '秒
            q = dfduo + (fenzhongz / 60) + (miaoshu / 3600)


            dfduo = Fix(fwj)                              '度
            fenzhong = Val(fwj - dfduo) * 100             '分钟
            fenzhongz = Fix(fenzhong)                   'C 种用z 加以区分
            miaoshu = Val(fenzhong - fenzhongz) * 100   '秒
            fwj = dfduo + (fenzhongz / 60) + (miaoshu / 3600)

            q = Math.Abs(q)  'bz20060524

            ' Series for the circle shift (p) and for the distance from the transition start to
            ' the shifted tangent point, for the exit (p2, q2) and entry (p1, q1) transitions. A
            ' zero-length transition makes both 0.
            p2 = qxh ^ 2 / 24 / r - qxh ^ 4 / 2688 / r ^ 3 + qxh ^ 6 / 506880 / r ^ 5 - qxh ^ 8 / 154828800 / r ^ 7
            q2 = qxh / 2 - qxh ^ 3 / 240 / r ^ 2 + qxh ^ 5 / 34560 / r ^ 4 - qxh ^ 7 / 8386560 / r ^ 6 + qxh ^ 9 / (3158507520 * r ^ 8)
            p1 = s ^ 2 / 24 / r - s ^ 4 / 2688 / r ^ 3 + s ^ 6 / 506880 / r ^ 5 - s ^ 8 / 154828800 / r ^ 7
            q1 = s / 2 - s ^ 3 / 240 / r ^ 2 + s ^ 5 / 34560 / r ^ 4 - s ^ 7 / 8386560 / r ^ 6 + s ^ 9 / (3158507520 * r ^ 8)
            ' t1 is the distance from JD back to ZH; the last term allows for unequal transitions.
            t1 = (r + p1) * Math.Tan(q / 2 * Math.PI / 180) + q1 - (p1 - p2) / Math.Sin(q * Math.PI / 180)
            ' 90/π·s/r is one transition's deflection in degrees. Example: s = 60, r = 300 gives
            ' 5.73 deg. A negative cl means the deflection q is too small for the transitions.
            cl = (q - (90 / Math.PI * s / r + 90 / Math.PI * qxh / r)) * Math.PI * r / 180
            t2 = (r + p2) * Math.Tan(q / 2 * Math.PI / 180) + q2 - (p2 - p1) / Math.Sin(q * Math.PI / 180)
            ' ZH lies t1 back from JD along fwj + 180 and becomes u, v.
            zbzs(jdx, jdy, fwj + 180, t1)
            u = jsx
            v = jsy
            ' The exit azimuth is the entry azimuth turned by q toward side g.
            jffw = fwj + g * q
            dzd = s + cl + qxh
            ' Key chainages follow ZH, HY = ZH + s, YH = HY + cl, HZ = YH + qxh.
            zh = jdzh - t1
            d = zh
            hy = zh + s
            yh = zh + s + cl
            l = s + cl
            ' 圆弧上 x--------------------------
            i = r * Math.Sin((180 * l - 90 * s) / Math.PI / r * Math.PI / 180) + q1
            j = r * (1 - Math.Cos((180 * l - 90 * s) / Math.PI / r * Math.PI / 180)) + p1
            x = u + i * Math.Cos(fwj * Math.PI / 180) - g * j * Math.Sin(fwj * Math.PI / 180)
            y = v + i * Math.Sin(fwj * Math.PI / 180) + g * j * Math.Cos(fwj * Math.PI / 180)
            '   本组 圆弧上----------------------

            hz = zh + s + cl + qxh
            ' 缓和曲线上 (以HZ点为始点，向QZ点进行推算）x
            i = r * Math.Sin(90 * qxh / Math.PI / r * Math.PI / 180) + q2
            j = r * (1 - Math.Cos(90 * qxh / Math.PI / r * Math.PI / 180)) + p2
            ' t, z are stored as the HZ point that jsh22 and jsz22 measure back or forward from.
            t = x + i * Math.Cos(jffw * Math.PI / 180) + g * j * Math.Sin(jffw * Math.PI / 180)
            z = y + i * Math.Sin(jffw * Math.PI / 180) - g * j * Math.Cos(jffw * Math.PI / 180)
            yaoshu(qxxh, 1) = t1
            ' Chainages are rounded to millimetres, and the search below compares against these
            ' rounded values.
            yaoshu(qxxh, 2) = Int(d * 1000 + 0.5) / 1000
            yaoshu(qxxh, 5) = u
            yaoshu(qxxh, 6) = v
            yaoshu(qxxh, 3) = Int(hy * 1000 + 0.5) / 1000
            yaoshu(qxxh, 10) = fwj
            yaoshu(qxxh, 11) = jffw
            yaoshu(qxxh, 4) = Int(yh * 1000 + 0.5) / 1000
            yaoshu(qxxh, 12) = r
            yaoshu(qxxh, 13) = s
            yaoshu(qxxh, 14) = qxh
            yaoshu(qxxh, 7) = Int(hz * 1000 + 0.5) / 1000
            yaoshu(qxxh, 8) = t
            yaoshu(qxxh, 9) = z
            yaoshu(qxxh, 15) = g
        Next

        ' -------------------------------------------------------------------------------
        ' As js asks for its chainage box, so that a table may start at chainage 0.
        If TextBox28.Text <> "" Then
            ' The first curve whose HZ is at or beyond k owns the point.
            k = dki
            For i = 0 To quxianshu - 1
                ' Branches follow ZH, HY, YH, HZ in turn: tangent before, entry transition, arc,
                ' exit transition. The <> 0 tests skip transitions of zero length.
                If k <= yaoshu(i, 7) Then
                    If k <= yaoshu(i, 2) Then
                        d = yaoshu(i, 2)
                        ' Each branch copies into shared fields only what its routine reads.
                        u = yaoshu(i, 5)
                        v = yaoshu(i, 6)
                        fwj = yaoshu(i, 10)
                        r = yaoshu(i, 12)
                        s = yaoshu(i, 13)
                        qxh = yaoshu(i, 14)
                        g = yaoshu(i, 15)
                        jsz11()
                        Exit For
                    ElseIf yaoshu(i, 13) <> 0 And k <= yaoshu(i, 3) Then
                        d = yaoshu(i, 2)
                        u = yaoshu(i, 5)
                        v = yaoshu(i, 6)
                        fwj = yaoshu(i, 10)
                        r = yaoshu(i, 12)
                        s = yaoshu(i, 13)
                        qxh = yaoshu(i, 14)
                        g = yaoshu(i, 15)
                        jsh11()
                        Exit For
                    ElseIf k <= yaoshu(i, 4) Then
                        d = yaoshu(i, 2)
                        u = yaoshu(i, 5)
                        v = yaoshu(i, 6)
                        fwj = yaoshu(i, 10)
                        r = yaoshu(i, 12)
                        s = yaoshu(i, 13)
                        qxh = yaoshu(i, 14)
                        g = yaoshu(i, 15)
                        jsyqxx()
                        Exit For
                    ElseIf yaoshu(i, 14) <> 0 And k <= yaoshu(i, 7) Then
                        d = yaoshu(i, 7)
                        t = yaoshu(i, 8)
                        z = yaoshu(i, 9)
                        jffw = yaoshu(i, 11)
                        r = yaoshu(i, 12)
                        s = yaoshu(i, 13)
                        qxh = yaoshu(i, 14)
                        g = yaoshu(i, 15)
                        jsh22()
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next
            ' Past the last curve's rounded HZ, which the loop compares with, the loop runs out
            ' without Exit For and i equals quxianshu, so i - 1 selects the last curve and the
            ' point lies on its exit tangent. dki is compared, as gcjss above reuses k.
            If dki > yaoshu(quxianshu - 1, 7) Then
                i = i - 1
                d = yaoshu(i, 7)
                t = yaoshu(i, 8)
                z = yaoshu(i, 9)
                jffw = yaoshu(i, 11)
                r = yaoshu(i, 12)
                s = yaoshu(i, 13)
                qxh = yaoshu(i, 14)
                g = yaoshu(i, 15)
                jsz22()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Computes the design elevation gc at chainage k from the profile sqx (chainage, elevation,
    ''' vertical curve radius). k is left holding the distance into the vertical curve, or 0, so the
    ''' chainage is gone after the call.
    ''' </summary>
    Public Sub gcjss()
        Dim shang, xia, l, chang, cha, xie, hou, zhong As Double
        Dim pd(sqxgeshu, 6) As Double
        For i = 0 To sqxgeshu - 1
            ' Rows without a radius get both grades 0. Other rows get the incoming grade from the
            ' previous row and the outgoing grade from the next.
            If sqx(i, 2) = "" Or sqx(i, 2) = "0" Then
                pd(i, 1) = Val(sqx(i, 0))     ' 里程
                pd(i, 2) = Val(sqx(i, 1))     ' 高程
                pd(i, 5) = Val(sqx(i, 2))     ' 竖曲线半径
                pd(i, 3) = 0
                pd(i, 4) = 0
            Else
                pd(i, 1) = Val(sqx(i, 0))
                pd(i, 2) = Val(sqx(i, 1))
                pd(i, 5) = Val(sqx(i, 2))     ' 竖曲线半径
                pd(i, 3) = (Val(sqx(i, 1)) - Val(sqx(i - 1, 1))) / (Val(sqx(i, 0)) - Val(sqx(i - 1, 0)))
                pd(i, 4) = (Val(sqx(i + 1, 1)) - Val(sqx(i, 1))) / (Val(sqx(i + 1, 0)) - Val(sqx(i, 0)))
            End If
        Next

        If sqxgeshu >= 3 Then
            For i = 1 To sqxgeshu
                ' Row sqxgeshu of pd is never filled, so its radius is 0 and it is skipped. When
                ' the following row has radius 0 its T term is 0, so the bound is that row's
                ' chainage.
                If Str(pd(i, 5)) = "" Or pd(i, 5) <> 0 Then
                    ' Tangent length T = |i1 - i2| * R / 2. pd(i, 0) is the chainage where the
                    ' next PVI's vertical curve begins. It is only filled when there are at least
                    ' 3 rows.
                    pd(i, 0) = pd(i + 1, 1) - Math.Abs(pd(i + 1, 3) - pd(i + 1, 4)) * pd(i + 1, 5) / 2   ' 零曲线长
                End If
            Next
        End If
        '------------------------------------------------------------
        '  求
        If Str(k) <> "" Then
            l = k
            For i = 1 To sqxgeshu
                ' The first PVI whose bound is at or beyond l governs l.
                If l <= pd(i, 0) Then
                    shang = pd(i, 3)
                    xia = pd(i, 4)
                    chang = pd(i, 5)
                    xie = pd(i, 1)
                    hou = pd(i, 2)
                    cha = shang - xia
                    zhong = Math.Abs(cha) * chang / 2
                    ' chang takes the sign of i1 - i2: positive for a crest, where x^2/2R is
                    ' subtracted, and negative for a sag.
                    chang = chang * Math.Abs(cha) / cha

                    ' Before the curve the elevation runs back from the PVI along i1, and after it
                    ' forward along i2. With k = 0 the parabola term vanishes.
                    If l <= xie - zhong Then
                        k = 0
                    ElseIf l >= xie + zhong Then
                        k = 0
                        shang = xia
                    Else
                        ' Example: i1 0.02, i2 -0.01, R 10000 give T = 150. At 50 m into the curve
                        ' k = 50, and 50²/20000 = 0.125 is subtracted from the tangent elevation.
                        k = l - xie + zhong
                    End If
                    ' The elevation is rounded to millimetres.
                    gc = Int((hou - (xie - l) * shang - k ^ 2 / 2 / chang) * 1000 + 0.5) / 1000
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' On the tangent before ZH the point lies d - k back from ZH along fwj. l is then reused as
    ''' the stake direction: azimuth plus the skew c.
    ''' </summary>
    Public Sub jsz11()
        l = d - k
        x = u - l * Math.Cos(fwj * Math.PI / 180)
        y = v - l * Math.Sin(fwj * Math.PI / 180)
        l = fwj + c
        jffw = fwj
        ' With fsdk true, only x, y, jffw and l are produced.
        If fsdk = False Then zbxss()
    End Sub

    ''' <summary>
    ''' On the entry transition, l = k - d from ZH. hhqxmk is given l and r*s and returns local
    ''' offsets in x_i, y_i, which fwj and g turn into the line's frame.
    ''' </summary>
    Public Sub jsh11()
        l = k - d
        ss = l 'bz20060525
        h = r * s
        hhqxmk(ss, h) 'bz20060525
        ' 缓和曲线上 (以ZH点为始点，向yh点进行推算）x-------------------------
        i = x_i     ' hhqxmk 过程的返回值
        j = y_i
        x = u + i * Math.Cos(fwj * Math.PI / 180) - g * j * Math.Sin(fwj * Math.PI / 180)
        y = v + i * Math.Sin(fwj * Math.PI / 180) + g * j * Math.Cos(fwj * Math.PI / 180)
        ' The tangent turns l²/(2rs) radians. Example: s 60, r 300, l 60 give 5.73 degrees.
        jffw = fwj + 90 * g * l ^ 2 / (Math.PI * r * s)
        l = jffw + c
        If fsdk = False Then zbxss()
    End Sub

    ''' <summary>
    ''' On the arc the angle from ZH's local axis is (l - s/2)/r radians. The p1/q1 series for s is
    ''' repeated inline.
    ''' </summary>
    Public Sub jsyqxx()
        l = k - d
        'bz20060607 为完成整数里程桩的计算，像上边那种九算法已经不符合要求了
        '如果要精确计算那各缓和曲线的内插点，超高硬者需要查《半径曲率表》或<<设计文件汇编>> 里关于半径曲率的计算方法。
        i = r * Math.Sin((180 * l - 90 * s) / (Math.PI * r) * Math.PI / 180) + s / 2 - s ^ 3 / 240 / r ^ 2 + s ^ 5 / 34560 / r ^ 4 - s ^ 7 / 8386560 / r ^ 6 + s ^ 9 / (3158507520 * r ^ 8)
        j = r * (1 - Math.Cos((180 * l - 90 * s) / (Math.PI * r) * Math.PI / 180)) + s ^ 2 / 24 / r - s ^ 4 / 2688 / r ^ 3 + s ^ 6 / 506880 / r ^ 5 - s ^ 8 / 154828800 / r ^ 7 '20060524
        'END bz20060607
        x = u + i * Math.Cos(fwj * Math.PI / 180) - g * j * Math.Sin(fwj * Math.PI / 180)
        y = v + i * Math.Sin(fwj * Math.PI / 180) + g * j * Math.Cos(fwj * Math.PI / 180)
        jffw = fwj + g * (180 * l - 90 * s) / (Math.PI * r)
        l = jffw + c
        If fsdk = False Then zbxss()
    End Sub

    ''' <summary>
    ''' On the exit transition the distance is measured back from HZ (t, z) as l = d - k, with d the
    ''' HZ chainage. The offsets are taken against jffw, and the tangent turns back by l²/(2r·qxh).
    ''' </summary>
    Public Sub jsh22()
        l = d - k
        ss = l
        h = r * qxh
        hhqxmk(ss, h)
        ' 缓和曲线上 以 HZ点为始点中线桩
        ' 由Z进行推算
        i = x_i
        j = y_i
        x = t - i * Math.Cos(jffw * Math.PI / 180) - g * j * Math.Sin(jffw * Math.PI / 180)
        y = z - i * Math.Sin(jffw * Math.PI / 180) + g * j * Math.Cos(jffw * Math.PI / 180)
        jffw = jffw - 90 * g * l ^ 2 / (Math.PI * r * qxh)
        l = jffw + c
        If fsdk = False Then zbxss()
    End Sub

    ''' <summary>
    ''' Beyond HZ the point lies l = k - d forward along the exit azimuth jffw.
    ''' </summary>
    Public Sub jsz22()
        l = k - d
        x = t + l * Math.Cos(jffw * Math.PI / 180)
        y = z + l * Math.Sin(jffw * Math.PI / 180)
        l = jffw + c
        If fsdk = False Then zbxss()
    End Sub

    ''' <summary>
    ''' The batch counterpart of zbxs: the side stakes and centre of bzzb, with no screen field
    ''' written; then the elevation at chainage k.
    ''' </summary>
    Public Sub zbxss()
        bzzb()
        gcjss()
    End Sub

End Class
