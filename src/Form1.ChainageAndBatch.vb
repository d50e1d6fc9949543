' Converts between route chainage and plane coordinates on the horizontal alignment held in the
' shared pqx table. fslc finds the chainage and signed side offset of the point fslcx, fslcy. It
' first derives each curve row's key chainages and reference points into yaoshu, then repeatedly
' locates the trial chainage k among them and shifts k by the along-tangent gap until that gap is
' within 1 mm. Button4_Click steps dki over a chainage range and calls js11, js22 or js33 by
' xianxing and shuzul. It then reads the results back from the shared fields x, y, zbx, zby, ybx,
' yby and gc, and saves them as a comma-separated .ly file.
Imports System.Text
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Solves for the chainage k and side offset of the point fslcx, fslcy, starting from
    ''' zhongjianzhi, and writes k to TextBox17 and the left or right offset to TextBox18.
    ''' </summary>
    Sub fslc()
        fsdk = True
        quxianshu = pqxgeshu
        Dim dec As Decimal
        For idx As Integer = 0 To quxianshu - 1

            ' Each pqx row gives chainage, coordinates, transition lengths s and h, radius r,
            ' deflection q, azimuth f and turn sign g; q and f come in degrees.minutes-seconds
            ' form.
            jdzh = pqx(idx, 0)
            jdx = pqx(idx, 1)
            jdy = pqx(idx, 2)
            r = pqx(idx, 5)
            q = pqx(idx, 6)
            s = pqx(idx, 3)
            h = pqx(idx, 4)
            f = pqx(idx, 7)
            g = pqx(idx, 8)

            Dim zhengshu, feens, miao As Decimal
            ' Splits degrees.minutes-seconds into decimal degrees, e.g. q = 35.3045 gives 35, then
            ' 30.45, so minutes 30, seconds 45, and the result is 35 + 0.5 + 0.0125 = 35.5125.
            zhengshu = Fix(q)
            dec = Val(q - zhengshu) * 100
            feens = Fix(dec)
            miao = Val(dec - feens) * 100
            q = zhengshu + feens / 60 + miao / 3600

            zhengshu = Fix(f)
            dec = Val(f - zhengshu) * 100
            feens = Fix(dec)
            miao = Val(dec - feens) * 100
            f = zhengshu + feens / 60 + miao / 3600

            q = Math.Abs(q)
            ' Series for the shift p and tangent offset q of the exit (h) and entry (s)
            ' transitions; a zero length makes its pair zero.
            p2 = (h ^ 2) / 24 / r - (h ^ 4) / 2688 / (r ^ 3) + (h ^ 6) / 506880 / (r ^ 5) - (h ^ 8) / 154828800.0# / (r ^ 7)
            q2 = h / 2 - (h ^ 3) / 240 / (r ^ 2) + (h ^ 5) / 34560 / (r ^ 4) - (h ^ 7) / 8386560.0# / (r ^ 6) + (h ^ 9) / (3158507520.0# * (r ^ 8))
            p1 = (s ^ 2) / 24 / r - (s ^ 4) / 2688 / (r ^ 3) + (s ^ 6) / 506880 / (r ^ 5) - (s ^ 8) / 154828800.0# / (r ^ 7)
            q1 = s / 2 - (s ^ 3) / 240 / (r ^ 2) + (s ^ 5) / 34560 / (r ^ 4) - (s ^ 7) / 8386560.0# / (r ^ 6) + (s ^ 9) / (3158507520.0# * (r ^ 8))
            ' Tangent lengths from the intersection point carry a correction term when the two
            ' transitions differ; cl is the arc left after each transition takes 90·length/(πr)
            ' degrees of the deflection.
            t1 = (r + p1) * Math.Tan(q / 2 * Math.PI / 180) + q1 - (p1 - p2) / Math.Sin(q * Math.PI / 180)
            cl = (q - (90 / Math.PI * s / r + 90 / Math.PI * h / r)) * Math.PI * r / 180
            t2 = (r + p2) * Math.Tan(q / 2 * Math.PI / 180) + q2 - (p2 - p1) / Math.Sin(q * Math.PI / 180)
            ' Steps back from the intersection point along f + 180 by t1; jsx, jsy become the
            ' curve's start point u, v.
            zbzs(jdx, jdy, f + 180, t1)
            u = jsx
            v = jsy
            e = f + g * q
            w = s + cl + h
            ' Key chainages chain off zh, e.g. jdzh 1000, t1 120, s 60, cl 200, h 60 give zh 880,
            ' hy 940, yh 1140, hz 1200.
            zh = jdzh - t1
            d = zh
            hy = zh + s
            yh = zh + s + cl
            l = s + cl
            ' Local offsets of the arc's end from u, v along f, with g choosing the side, rotated
            ' into x, y.
            i = r * Math.Sin((180 * l - 90 * s) / Math.PI / r * Math.PI / 180) + q1
            j = r * (1 - Math.Cos((180 * l - 90 * s) / Math.PI / r * Math.PI / 180)) + p1
            x = u + i * Math.Cos(f * Math.PI / 180) - g * j * Math.Sin(f * Math.PI / 180)
            y = v + i * Math.Sin(f * Math.PI / 180) + g * j * Math.Cos(f * Math.PI / 180)
            hz = zh + s + cl + h
            ' Same construction with the exit transition gives t, z, stored as the reference point
            ' for the exit transition and outgoing straight.
            i = r * Math.Sin(90 * h / Math.PI / r * Math.PI / 180) + q2
            j = r * (1 - Math.Cos(90 * h / Math.PI / r * Math.PI / 180)) + p2
            t = x + i * Math.Cos(e * Math.PI / 180) + g * j * Math.Sin(e * Math.PI / 180)
            z = y + i * Math.Sin(e * Math.PI / 180) - g * j * Math.Cos(e * Math.PI / 180)
            ' yaoshu columns: 1 t1, 2–4 and 7 chainages rounded to mm (880.12345 becomes
            ' Int(880123.95)/1000 = 880.123), 5–6 u, v, 8–9 t, z, 10–11 f, e, 12–15 r, s, h, g.
            yaoshu(idx, 1) = t1
            yaoshu(idx, 2) = Int(d * 1000 + 0.5) / 1000
            yaoshu(idx, 5) = u
            yaoshu(idx, 6) = v
            yaoshu(idx, 3) = Int(hy * 1000 + 0.5) / 1000
            yaoshu(idx, 10) = f
            yaoshu(idx, 11) = e
            yaoshu(idx, 4) = Int(yh * 1000 + 0.5) / 1000
            yaoshu(idx, 12) = r
            yaoshu(idx, 13) = s
            yaoshu(idx, 14) = h
            yaoshu(idx, 7) = Int(hz * 1000 + 0.5) / 1000
            yaoshu(idx, 8) = t
            yaoshu(idx, 9) = z
            yaoshu(idx, 15) = g
        Next

        k = zhongjianzhi
zhongjian:
        ' Takes the first row whose hz is at or beyond k, then the interval inside it; a
        ' zero-length transition skips its branch. Each branch loads that row's reference
        ' chainage, point and azimuth before its call.
        For i = 0 To quxianshu - 1 Step 1
            If k <= yaoshu(i, 7) Then
                If k <= yaoshu(i, 2) Then
                    d = yaoshu(i, 2)
                    u = yaoshu(i, 5)
                    v = yaoshu(i, 6)
                    f = yaoshu(i, 10)
                    r = yaoshu(i, 12)
                    s = yaoshu(i, 13)
                    h = yaoshu(i, 14)
                    g = yaoshu(i, 15)
                    Call jsz1()
                    Exit For
                End If
                If yaoshu(i, 13) <> 0 And k <= yaoshu(i, 3) Then
                    d = yaoshu(i, 2)
                    u = yaoshu(i, 5)
                    v = yaoshu(i, 6)
                    f = yaoshu(i, 10)
                    r = yaoshu(i, 12)
                    s = yaoshu(i, 13)
                    h = yaoshu(i, 14)
                    g = yaoshu(i, 15)
                    Call jsh1()
                    Exit For
                End If
                If k <= yaoshu(i, 4) Then
                    d = yaoshu(i, 2)
                    u = yaoshu(i, 5)
                    v = yaoshu(i, 6)
                    f = yaoshu(i, 10)
                    r = yaoshu(i, 12)
                    s = yaoshu(i, 13)
                    h = yaoshu(i, 14)
                    g = yaoshu(i, 15)
                    Call jsyqx()
                    Exit For
                End If
                If yaoshu(i, 14) <> 0 And k <= yaoshu(i, 7) Then
                    d = yaoshu(i, 7)
                    t = yaoshu(i, 8)
                    z = yaoshu(i, 9)
                    e = yaoshu(i, 11)
                    r = yaoshu(i, 12)
                    s = yaoshu(i, 13)
                    h = yaoshu(i, 14)
                    g = yaoshu(i, 15)
                    Call jsh2()
                    Exit For
                End If
                Exit For
            End If
        Next i

        ' Past the last rounded HZ the loop leaves i at quxianshu, so stepping back one selects
        ' the last curve's outgoing straight.
        If k > yaoshu(quxianshu - 1, 7) Then
            i -= 1
            d = yaoshu(i, 7)
            t = yaoshu(i, 8)
            z = yaoshu(i, 9)
            e = yaoshu(i, 11)
            r = yaoshu(i, 12)
            s = yaoshu(i, 13)
            h = yaoshu(i, 14)
            g = yaoshu(i, 15)
            Call jsz2()
        End If

        Dim fwj, dx, dy, bc, bjw As Double

        ' x, y and e as left by the branch routine serve as the centreline point and tangent
        ' azimuth at k.
        dx = fslcx - x
        dy = fslcy - y
        ' Atan yields −90 to 90 degrees; dividing by whichever of cos or sin is larger keeps the
        ' divisor away from zero, and bc may come out negative, so its absolute value is kept.
        bjw = Math.Atan(dy / dx)
        If Math.Abs(dx) > Math.Abs(dy) Then
            bc = dx / Math.Cos(bjw)
        Else
            bc = dy / Math.Sin(bjw)
        End If
        jsbc = Math.Abs(bc)

        fwj = bjw * 180 / Math.PI

        ' Moves the angle into its quadrant, e.g. dx −3, dy 4: atan gives −53.13, plus 180 is
        ' 126.87; dx 3, dy −4 gives −53.13 + 360 = 306.87.
        If dx < 0 And dy >= 0 Or dx < 0 And dy < 0 Then
            fwj += 180
        End If
        If dx >= 0 And dy < 0 Then
            fwj += 360
        End If
        jsfwj = fwj

        Dim dw As Double

        dw = jsfwj - e

        ' The cosine part of the distance is the gap along the route, e.g. jsbc 10 m at dw 60
        ' degrees gives d 5, so k moves 5 m ahead.
        d = jsbc * Math.Cos(dw * Math.PI / 180)
        k = k + d
        ' The jump back repeats with no count limit until one step is 1 mm or less.
        If Math.Abs(d) > 0.001 Then
            GoTo zhongjian
        Else

            ' g is reused for the offset; Int truncates downward, so −2.3456 becomes −2.346, and a
            ' negative value means the left side.
            g = Int(Math.Sin(dw * Math.PI / 180) * jsbc * 1000) / 1000

            ' k is truncated, not rounded, e.g. 1234.5678 shows as 1234.567.
            k = Int(k * 1000) / 1000

            If g < 0 Then
                TextBox18.Text = "左边距中心" & Math.Abs(g) & "m"
            Else
                TextBox18.Text = "右边距中心" & Math.Abs(g) & "m"
            End If
            TextBox17.Text = k
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Tabulates centre and side-stake coordinates from TextBox28 to TextBox29 at the TextBox25
    ''' step, only while dk is True, then offers to save them.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If dk = True Then
            xxkaishi = Val(TextBox28.Text)
            xxjieshu = Val(TextBox29.Text)
            ' A blank or zero step leaves buchang at 0, which sends control to the error message.
            If TextBox25.Text = "" Or Val(TextBox25.Text) = 0 Then
                buchang = 0
            Else
                buchang = Val(TextBox25.Text)
            End If

            dki = xxkaishi
            If TextBox28.Text <> "" And TextBox29.Text <> "" And buchang <> 0 Then
                If xxjieshu - xxkaishi >= 0 Then
                    ' Station count includes both ends, e.g. 100 to 200 at step 20 gives Int(5) +
                    ' 1 = 6 stations.
                    shuzushuliang = Int((xxjieshu - xxkaishi) / buchang) + 1
                Else
                    shuzushuliang = Int((xxkaishi = xxjieshu) / buchang) + 1
                End If

                ' Row 0 holds headers and rows 1 to shuzushuliang one station each, in columns
                ' 1–8.
                Dim jsjg(shuzushuliang, 9) As String

                jsjg(0, 1) = "桩号"
                jsjg(0, 2) = "左边x"
                jsjg(0, 3) = "左边y"
                jsjg(0, 4) = "中心x"
                jsjg(0, 5) = "中心y"
                jsjg(0, 6) = "右边x"
                jsjg(0, 7) = "右边y"
                jsjg(0, 8) = "中心高程"
                For diz = 1 To shuzushuliang

                    If xianxing = "jdf" Then
                        If shuzul = 5 Then
                            js22()
                        Else
                            js11()
                        End If
                    End If
                    If xianxing = "xyf" Then
                        js33()
                    End If
                    ' Values come from shared fields after the call, so a field the routine leaves
                    ' unset keeps the previous station's value; js33 sets the side fields only for
                    ' 中边桩 with a positive distance.
                    jsjg(diz, 1) = dki
                    jsjg(diz, 2) = zbx
                    jsjg(diz, 3) = zby
                    jsjg(diz, 4) = x
                    jsjg(diz, 5) = y
                    jsjg(diz, 6) = ybx
                    jsjg(diz, 7) = yby
                    jsjg(diz, 8) = gc

                    TextBox7.Text = dki
                    ' The last station is start + (n − 1)·step, so 100 to 190 at step 20 stops at
                    ' 180.
                    dki = dki + buchang
                Next

                Dim dzztb As String
                dzztb = InputBox("请输入文件名称", "结果保存")
                If dzztb <> "" Then
                    Dim a As String
                    ' Creates or empties the file under mulu and xmmc before the writer opens it.
                    Using fs As FileStream = New FileStream(mulu & "\" & xmmc & "\" & dzztb & ".ly", FileMode.Create)
                        Dim sr As StreamReader = New StreamReader(fs)
                        sr.Close()
                    End Using
                    Dim fd As StreamWriter
                    fd = New StreamWriter(mulu & "\" & xmmc & "\" & dzztb & ".ly", False, System.Text.Encoding.Default)
                    ' Writes the header row plus every station row as comma-joined columns 1–8.
                    For i = 0 To shuzushuliang Step 1
                        a = jsjg(i, 1) & "," & jsjg(i, 2) & "," & jsjg(i, 3) & "," & jsjg(i, 4) & "," & jsjg(i, 5) & "," & jsjg(i, 6) & "," & jsjg(i, 7) & "," & jsjg(i, 8)
                        fd.WriteLine(a)
                    Next i
                    fd.Close()
                    MsgBox("保存完毕！")
                End If


            Else
                MsgBox("开始和结束桩号或步长错误！")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Computes the centre point, and optionally side stakes, at dki for an element-based alignment
    ''' whose pqx rows hold start chainage, start coordinates, radii, start azimuth and end
    ''' chainage.
    ''' </summary>
    Public Sub js33()


        If TextBox27.Text = "" Then bzjuli = 0

        jiao = Val(TextBox26.Text)


        a = bzjuli

        ' The valid range runs from the first row's start chainage to the last row's end chainage.
        kaishi = Val(pqx(0, 0))
        jieshu = Val(pqx(pqxgeshu - 1, 3))
        ' Outside the elements' chainages nothing is recomputed; only the message is shown.
        If dki >= kaishi And dki <= jieshu Then
            For i = 0 To pqxgeshu - 1 Step 1
                ' Bounds are inclusive, so a chainage on a shared boundary goes to the earlier
                ' element.
                If dki >= Val(pqx(i, 0)) And dki <= Val(pqx(i, 3)) Then
                    DKa = Val(pqx(i, 0))
                    DKb = Val(pqx(i, 3))
                    Xa = Val(pqx(i, 1))
                    Ya = Val(pqx(i, 2))

                    Dim zhengshu, dec, feens, miao As Double

                    ' Start azimuth is converted from degrees.minutes-seconds to radians before
                    ' the ZBJS calls.
                    Ca = Val(pqx(i, 6))
                    zhengshu = Fix(Ca)
                    dec = (Ca - zhengshu) * 100
                    feens = Fix(dec)
                    miao = (dec - feens) * 100
                    f = zhengshu + feens / 60 + miao / 3600
                    Ca = f * Math.PI / 180
                    Ra = Val(pqx(i, 4))
                    Rb = Val(pqx(i, 5))
                    ' ZBJS selectors 1–3 give x, y and j; j + c is used as the side-stake
                    ' direction in radians.
                    x = ZBJS(dki, 1)
                    y = ZBJS(dki, 2)
                    j = ZBJS(dki, 3)
                    c = jiao * Math.PI / 180
                    bzjuli = Val(TextBox27.Text)

                    a = bzjuli

                    If ComboBox5.Text = "中心桩" Then
                        ' Format yields a string rounded to three decimals, converted back to a
                        ' number on assignment.
                        x = Format(x, "0.000")
                        y = Format(y, "0.000")
                    End If
                    If bzjuli > 0 Then
                        If ComboBox5.Text = "中边桩" Then
                            ' Left and right stakes subtract and add the same vector a·(cos(j+c),
                            ' sin(j+c)), e.g. a 5 and j + c 0 put them at x − 5 and x + 5.
                            zbx = x - a * Math.Cos(j + c)
                            zby = y - a * Math.Sin(j + c)
                            zbx = Format(zbx, "0.000")
                            zby = Format(zby, "0.000")
                        End If
                        If ComboBox5.Text = "中边桩" Then
                            ybx = x + a * Math.Cos(j + c)
                            yby = y + a * Math.Sin(j + c)
                            ybx = Format(ybx, "0.000")
                            yby = Format(yby, "0.000")
                        End If
                    End If

                    ' gcjss receives the current chainage through k.
                    k = dki
                    Call gcjss()
                    Exit For
                End If
            Next i
        Else
            MsgBox("桩号超出范围")
        End If
    End Sub

End Class
