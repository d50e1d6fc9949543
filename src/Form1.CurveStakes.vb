' Builds, for every row of the curve table pqx, the key stations and coordinates of a curve with
' transitions, then places one stake by station and shows it. js converts the angles from packed
' degree.minute-second form and fills yaoshu. It then compares k with each curve's ZH, HY, YH and
' HZ stations and picks a routine for the straight before, either transition, the circle or the
' straight after. Those routines share fields that js must load first (d, u, v, f, t, z, e, r, s,
' h, g, k, c). They leave the point in x, y, the tangent azimuth in e and the stake bearing in l,
' and call zbxs unless fsdk is set. zbxs rounds through bzzb, fills the display and goes on to
' jszjd and gcjs.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

	Sub js()

		' c is typed as degrees.minutesseconds; 30.1530 splits into 30, 15 and 30, giving 30 +
		' 15/60 + 30/3600 = 30.2583 decimal degrees.
		c = Val(TextBox8.Text)
		Dim du, fen As Decimal
		Dim miao As Decimal
		Dim fens As Decimal
		du = Fix(c)
		fens = Val(c - du) * 100
		fen = Fix(fens)
		miao = Val(fens - fen) * 100
		c = du + fen / 60 + miao / 3600
		bzjuli = Val(TextBox9.Text)
		quxianshu = pqxgeshu
		Dim n As Integer
		' Each pqx row is one curve: intersection station and x, y in columns 0 to 2, transition
		' lengths in 3 and 4, radius in 5, deflection in 6, incoming azimuth in 7 and turn sign in
		' 8; q and f are converted from DMS below.
		For n = 0 To quxianshu - 1
			jdzh = pqx(n, 0)
			jdx = pqx(n, 1)
			jdy = pqx(n, 2)
			r = pqx(n, 5)
			q = pqx(n, 6)
			s = pqx(n, 3)
			h = pqx(n, 4)
			f = pqx(n, 7)
			g = pqx(n, 8)
			du = Fix(q)
			fens = Val(q - du) * 100
			fen = Fix(fens)
			miao = Val(fens - fen) * 100
			q = du + fen / 60 + miao / 3600
			du = Fix(f)
			fens = Val(f - du) * 100
			fen = Fix(fens)
			miao = Val(fens - fen) * 100
			f = du + fen / 60 + miao / 3600
			' The deflection is made positive, so the turn side is carried only by g, as in e = f
			' + g * q.
			q = Math.Abs(q)
			'*****************************************************************************
			'从以下分别计算缓和曲线起点、终点坐标，并装入数组
			'*****************************************************************************
			p2 = (h ^ 2 / 24 / r) - (h ^ 4 / 2688 / r ^ 3) + (h ^ 6 / 506880 / r ^ 5) - (h ^ 8 / 154828800 / r ^ 7)
			' Series for the shift and tangent extension of a transition of length h (p2, q2) and
			' of length s (p1, q1) on radius r; all are zero for a zero length.
			q2 = h / 2 - h ^ 3 / 240 / r ^ 2 + h ^ 5 / 34560 / r ^ 4 - h ^ 7 / 8386560 / r ^ 6 + h ^ 9 / (3158507520 * r ^ 8)
			p1 = (s ^ 2 / 24 / r) - (s ^ 4 / 2688 / r ^ 3) + (s ^ 6 / 506880 / r ^ 5) - (s ^ 8 / 154828800 / r ^ 7)
			q1 = s / 2 - s ^ 3 / 240 / r ^ 2 + s ^ 5 / 34560 / r ^ 4 - s ^ 7 / 8386560 / r ^ 6 + s ^ 9 / (3158507520 * r ^ 8)
			' Unequal transitions give unequal tangents, corrected by (p1 - p2)/sin q; cl is the
			' arc left after each transition takes 90 s/(π r) degrees of the deflection.
			t1 = (r + p1) * Math.Tan(q / 2 * Math.PI / 180) + q1 - (p1 - p2) / Math.Sin(q * Math.PI / 180)
			cl = (q - ((90 / Math.PI) * s / r + (90 / Math.PI) * h / r)) * Math.PI * r / 180
			t2 = (r + p2) * Math.Tan(q / 2 * Math.PI / 180) + q2 - (p2 - p1) / Math.Sin(q * Math.PI / 180)
			' zbzs gets the intersection point, the reverse azimuth f + 180 and t1, and the point
			' it leaves in jsx, jsy becomes the ZH point u, v.
			Call zbzs(jdx, jdy, f + 180, t1)
			u = jsx
			v = jsy
			e = f + g * q
			w = s + cl + h
			zh = jdzh - t1
			d = zh
			hy = zh + s
			yh = zh + s + cl
			l = s + cl
			' YH point: the circle angle (180 l - 90 s)/(π r) degrees, that is (l - s/2)/r
			' radians, is taken in the frame at ZH, turned by f and mirrored by g.
			i = r * Math.Sin((180 * l - 90 * s) / Math.PI / r * Math.PI / 180) + q1 '计算缓和曲线切线角
			j = r * (1 - Math.Cos((180 * l - 90 * s) / Math.PI / r * Math.PI / 180)) + p1 '计算缓和曲线的x.y值
			x = u + i * Math.Cos(f * Math.PI / 180) - g * j * Math.Sin(f * Math.PI / 180)
			y = v + i * Math.Sin(f * Math.PI / 180) + g * j * Math.Cos(f * Math.PI / 180)
			hz = zh + s + cl + h
			' The HZ point t, z is reached from the YH point by the offsets of length h, turned to
			' the exit azimuth e.
			i = r * Math.Sin((90 * h) / Math.PI / r * Math.PI / 180) + q2 '计算缓和曲线切线角
			j = r * (1 - Math.Cos((90 * h) / Math.PI / r * Math.PI / 180)) + p2 '计算缓和曲线的x.y值
			t = x + i * Math.Cos(e * Math.PI / 180) + g * j * Math.Sin(e * Math.PI / 180)
			z = y + i * Math.Sin(e * Math.PI / 180) - g * j * Math.Cos(e * Math.PI / 180)
			' Columns: 1 t1; 2, 3, 4, 7 the ZH, HY, YH and HZ stations; 5, 6 and 8, 9 the ZH and
			' HZ points; 10, 11 the entry and exit azimuths; 12 to 15 r, s, h, g. Stations round
			' half up: 1234.5675 becomes 1234.568.
			yaoshu(n, 1) = t1
			yaoshu(n, 2) = Int(d * 1000 + 0.5) / 1000
			yaoshu(n, 5) = u
			yaoshu(n, 6) = v
			yaoshu(n, 3) = Int(hy * 1000 + 0.5) / 1000
			yaoshu(n, 10) = f
			yaoshu(n, 11) = e
			yaoshu(n, 4) = Int(yh * 1000 + 0.5) / 1000
			yaoshu(n, 12) = r
			yaoshu(n, 13) = s
			yaoshu(n, 14) = h
			yaoshu(n, 7) = Int(hz * 1000 + 0.5) / 1000
			yaoshu(n, 8) = t
			yaoshu(n, 9) = z
			yaoshu(n, 15) = g
		Next n
		'*****************************************************************************
		'从以上分别计算缓和曲线起点、终点坐标，并装入数组
		'*****************************************************************************

		If TextBox7.Text <> "" Then
			k = dki
			For i = 0 To quxianshu - 1
				' Only the first curve whose HZ reaches k is used, because Exit For ends the
				' search.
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
					ElseIf yaoshu(i, 13) <> 0 And k <= yaoshu(i, 3) Then
						d = yaoshu(i, 2)
						u = yaoshu(i, 5)
						v = yaoshu(i, 6)
						f = yaoshu(i, 10)
						r = yaoshu(i, 12)
						s = yaoshu(i, 13)
						h = yaoshu(i, 14)
						g = yaoshu(i, 15)
						Call jsh1()
					ElseIf k <= yaoshu(i, 4) Then
						d = yaoshu(i, 2)
						u = yaoshu(i, 5)
						v = yaoshu(i, 6)
						f = yaoshu(i, 10)
						r = yaoshu(i, 12)
						s = yaoshu(i, 13)
						h = yaoshu(i, 14)
						g = yaoshu(i, 15)
						Call jsyqx()
					ElseIf yaoshu(i, 14) <> 0 And k <= yaoshu(i, 7) Then
						d = yaoshu(i, 7)
						t = yaoshu(i, 8)
						z = yaoshu(i, 9)
						e = yaoshu(i, 11)
						r = yaoshu(i, 12)
						s = yaoshu(i, 13)
						h = yaoshu(i, 14)
						g = yaoshu(i, 15)
						Call jsh2()
					End If
					Exit For
				End If
			Next i

			' Past the last curve's rounded HZ, which the loop above compares with, the loop falls
			' out and leaves i at quxianshu, so i - 1 is the last curve. dki is compared, as the
			' elevation of a stake computed above reuses k.
			If dki > yaoshu(quxianshu - 1, 7) Then
				i = i - 1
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
		End If
	End Sub
	Sub jsz1()

		' On the straight before ZH, step back from u, v by d - k along f; the stake bearing is
		' the tangent azimuth plus c.
		l = d - k
		x = u - l * Math.Cos(f * Math.PI / 180)
		y = v - l * Math.Sin(f * Math.PI / 180)

		l = f + c
		e = f
		If fsdk = False Then
			Call zbxs()
		End If
	End Sub
	Sub jsh1()

		' Distance run along the first transition; hhqxmk gets it with r * s, and the x_i, y_i it
		' leaves are turned by f and mirrored by g.
		l = k - d
		xi = l
		a = r * s
		Call hhqxmk(xi, a)
		i = x_i
		j = y_i
		x = u + i * Math.Cos(f * Math.PI / 180) - g * j * Math.Sin(f * Math.PI / 180)
		y = v + i * Math.Sin(f * Math.PI / 180) + g * j * Math.Cos(f * Math.PI / 180)
		' At l = s = 60 and r = 300 the azimuth grows by 90·3600/(π·300·60) = 5.73°.
		e = f + 90 * g * l ^ 2 / (Math.PI * r * s)
		l = e + c
		If fsdk = False Then
			Call zbxs()
		End If
	End Sub
	Sub jsyqx()

		' Same YH formula as in js, with the p1 and q1 series written inline so only the loaded r
		' and s are needed.
		l = k - d
		i = r * Math.Sin((180 * l - 90 * s) / (Math.PI * r) * Math.PI / 180) + s / 2 - s ^ 3 / 240 / r ^ 2 + s ^ 5 / 34560 / r ^ 4 - s ^ 7 / 8386560 / r ^ 6 + s ^ 9 / (3158507520 * r ^ 8)  '计算缓和曲线切线角
		j = r * (1 - Math.Cos((180 * l - 90 * s) / (Math.PI * r) * Math.PI / 180)) + s ^ 2 / 24 / r - s ^ 4 / 2688 / r ^ 3 + s ^ 6 / 506880 / r ^ 5 - s ^ 8 / 154828800 / r ^ 7 '计算缓和曲线的x.y值
		x = u + i * Math.Cos(f * Math.PI / 180) - g * j * Math.Sin(f * Math.PI / 180)
		y = v + i * Math.Sin(f * Math.PI / 180) + g * j * Math.Cos(f * Math.PI / 180)
		' For r = 300, s = 60 and l = 100 this gives (18000 - 5400)/(300π) = 13.37° past f.
		e = f + g * (180 * l - 90 * s) / (Math.PI * r)
		l = e + c
		If fsdk = False Then
			Call zbxs()
		End If
	End Sub
	Sub jsh2()

		' Mirrors jsh1 from HZ: l = HZ - k, offsets go against e, and the transition angle is
		' taken off e.
		l = d - k
		xi = l
		a = r * h
		Call hhqxmk(xi, a)
		i = x_i
		j = y_i
		x = t - i * Math.Cos(e * Math.PI / 180) - g * j * Math.Sin(e * Math.PI / 180)
		y = z - i * Math.Sin(e * Math.PI / 180) + g * j * Math.Cos(e * Math.PI / 180)
		e = e - 90 * g * l ^ 2 / (Math.PI * r * h)
		l = e + c
		If fsdk = False Then
			Call zbxs()
		End If
	End Sub
	Sub jsz2()

		' Past the last HZ the stake runs straight on along the exit azimuth e.
		l = k - d
		x = t + l * Math.Cos(e * Math.PI / 180)
		y = z + l * Math.Sin(e * Math.PI / 180)

		l = e + c
		If fsdk = False Then
			Call zbxs()
		End If
	End Sub

	''' <summary>
	''' Side stakes at bzjuli along bearing l from the centre x, y, and the centre itself, all rounded
	''' to 1/jingdu. zbxs shows them; the batch's zbxss tabulates them.
	''' </summary>
	Sub bzzb()
		' A zero offset sets every side stake to 0 instead of copying the centre.
		If bzjuli = 0 Then
			ybx = 0
			yby = 0
			zbx = 0
			zby = 0
		Else
			a = bzjuli
			' Offsets are taken about l itself, so l must already hold the skew c; the centre is
			' rounded only after both side stakes are worked from it.
			zbx = x - a * Math.Cos((l) * Math.PI / 180)  'zbx左边桩的x坐标
			zby = y - a * Math.Sin((l) * Math.PI / 180)  'zby左边桩的y坐标
			ybx = x + a * Math.Cos((l) * Math.PI / 180)  'ybx右边桩的x坐标
			yby = y + a * Math.Sin((l) * Math.PI / 180)  'yby右边桩的y坐标
			'------------------------------------------------------------------------------
			zbx = Int(zbx * jingdu + 0.5) / jingdu
			zby = Int(zby * jingdu + 0.5) / jingdu
			ybx = Int(ybx * jingdu + 0.5) / jingdu
			yby = Int(yby * jingdu + 0.5) / jingdu
			'------------------------------------------------------------------------------
		End If
		x = Int(x * jingdu + 0.5) / jingdu
		y = Int(y * jingdu + 0.5) / jingdu
	End Sub

	Sub zbxs()
		' 1000 makes bzzb round to three decimals.
		jingdu = 1000
		Call bzzb()
		'------------------------------------------------------------------------------
		If ComboBox3.Text = "中心桩" Then
			TextBox12.Text = x
			TextBox13.Text = y
			' The first centre stake fills Form5's first pair of boxes; once either box holds
			' text, later stakes overwrite the second pair.
			If Form5.TextBox3.Text = "" And Form5.TextBox4.Text = "" Then
				Form5.TextBox3.Text = TextBox12.Text
				Form5.TextBox4.Text = TextBox13.Text
			Else
				Form5.TextBox5.Text = TextBox12.Text
				Form5.TextBox6.Text = TextBox13.Text
			End If
		End If

		If ComboBox3.Text = "左边桩" Then
			TextBox12.Text = zbx
			TextBox13.Text = zby
		End If
		If ComboBox3.Text = "右边桩" Then
			TextBox12.Text = ybx
			TextBox13.Text = yby
		End If
		'------------------------------------------------------------------------------

		x0 = czx
		y0 = czy
		' Distance and angle from czx, czy use the shown, rounded stake of the chosen kind.
		x1 = Val(TextBox12.Text)
		y1 = Val(TextBox13.Text)
		Call jszjd() '计算偏转角.夹角
		If TextBox1.Text = "" Or TextBox2.Text = "" Then
			TextBox11.Text = ""
			TextBox10.Text = ""
		Else
			TextBox11.Text = strjuli
			TextBox10.Text = strjiaodu
		End If
		' A single step, so only e between -360 and 720 ends up in 0 to 360.
		If e < 0 Then
			e = e + 360
		End If
		If e > 360 Then
			e = e - 360
		End If
		' 123.5125 is shown as 123°30′45″, with seconds to two decimals.
		TextBox23.Text = Int(e) & "°" & Int((e - Int(e)) * 60) & "′" & Math.Round(((e - Int(e)) * 60 - Int((e - Int(e)) * 60)) * 60, 2) & "″" '切线方向
		Call gcjs()
		'******************************************************************************************************
	End Sub
End Class
