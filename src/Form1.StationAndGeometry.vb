' Computes survey quantities for this form: design elevation along a vertical profile, clothoid
' transition-curve coordinates, forward and inverse coordinate computation, and the chainage and
' offset of a typed point. Event handlers look up control-point and station names from the combo
' boxes in the shared arrays dxd and szd, copy the values into text boxes or fields, and then call
' the calculation routines. The routines pass results through form-level fields rather than return
' values: zbzs fills jsx/jsy, zbfs and fslc1 fill jsbc/jsfwj, hhqxmk fills x_i/y_i, and jszjd
' fills strjuli/strjiaodu. gcjs reads k and also overwrites it. The numeric text boxes share one
' key filter that accepts only signed decimal input.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox

#End Region
#Region "高程计算模块"
    ''' <summary>
    ''' Computes the design elevation gc at chainage k from the grade-change table sqx: column 0 is
    ''' chainage, column 1 is elevation, and column 2 is a value that, multiplied by half the grade
    ''' difference, gives the curve's half-length. When wusqx is True no table is used and gc
    ''' becomes 0.
    ''' </summary>
    Sub gcjs()
        If wusqx = False Then
            Dim xia, cha, zhong As Double
            Dim pd(sqxgeshu, 6) As Double, chang, shang, xie, hou As Double
            Dim l As Double
            For i = 0 To sqxgeshu - 1
                ' A row with an empty or zero third column gets no grades. Any other row reads its
                ' neighbours at i-1 and i+1, so the first and last rows must have that column
                ' empty or zero. pd(i,3) holds the incoming grade and pd(i,4) the outgoing grade.
                If (sqx(i, 2) = "" Or sqx(i, 2) = "0") Then
                    pd(i, 1) = Val(sqx(i, 0))
                    pd(i, 2) = Val(sqx(i, 1))
                    pd(i, 5) = Val(sqx(i, 2))
                    pd(i, 3) = 0
                    pd(i, 4) = 0
                Else
                    pd(i, 1) = Val(sqx(i, 0))
                    pd(i, 2) = Val(sqx(i, 1))
                    pd(i, 5) = Val(sqx(i, 2))
                    pd(i, 3) = (Val(sqx(i, 1)) - Val(sqx(i - 1, 1))) / (Val(sqx(i, 0)) - Val(sqx(i - 1, 0)))
                    pd(i, 4) = (Val(sqx(i + 1, 1)) - Val(sqx(i, 1))) / (Val(sqx(i + 1, 0)) - Val(sqx(i, 0)))
                End If
            Next i
            ' pd(i,0) becomes the chainage where the curve of row i+1 begins: row i+1's chainage
            ' minus its half-length. It is the upper bound used below to pick the row that covers
            ' a chainage.
            If sqxgeshu >= 3 Then
                For i = 1 To sqxgeshu
                    If (Str(pd(i, 5)) = "" Or pd(i, 5) <> 0) Then
                        pd(i, 0) = pd(i + 1, 1) - Math.Abs(pd(i + 1, 3) - pd(i + 1, 4)) * pd(i + 1, 5) / 2
                    End If
                Next i
            End If
            ' The first row whose bound is at or beyond l decides which case applies. If l lies
            ' before that row's curve, the elevation follows the incoming grade. If it lies after
            ' the curve, the outgoing grade is used by swapping xia into shang. Otherwise l is on
            ' the curve and k becomes the distance from the curve start.
            If Str(k) <> "" Then
                l = k
                For i = 1 To sqxgeshu
                    If l <= pd(i, 0) Then
                        shang = pd(i, 3)
                        xia = pd(i, 4)
                        chang = pd(i, 5)
                        xie = pd(i, 1)
                        hou = pd(i, 2)
                        cha = shang - xia
                        zhong = Math.Abs(cha) * chang / 2
                        ' chang keeps its magnitude but takes the sign of cha. As a result, the
                        ' term k²/(2·chang) lowers the elevation when the grade falls (crest) and
                        ' raises it when the grade rises (sag).
                        chang = (chang * Math.Abs(cha)) / cha
                        If l <= xie - zhong Then
                            k = 0
                        ElseIf l >= xie + zhong Then
                            k = 0
                            shang = xia
                        Else
                            k = l - xie + zhong
                        End If
                        ' Worked example: xie=1000, hou=50, shang=0.02, xia=-0.01 and chang=10000
                        ' give cha=0.03 and zhong=150. At l=1000, k=150 and
                        ' gc=50-150²/2/10000=48.875. The result is rounded half up to 3 decimals.
                        gc = Int(((hou - (xie - l) * shang - (k ^ 2 / 2) / chang) * 1000) + 0.5) / 1000
                        Exit For
                    End If
                Next i
            End If
            TextBox14.Text = gc
            ' yigao and jiegouc are set in Button1_Click, so this difference uses the values from
            ' the last click there.
            TextBox22.Text = yigao - gc + jiegouc
            If buchang <> 0 Then
                TextBox7.Text = dki
            End If
        Else
            gc = 0
        End If
    End Sub
#End Region
#Region "缓和曲线模块"
    ''' <summary>
    ''' Sums the clothoid series at arc length xi. Term j of x is
    ''' (-1)^(j-1)·xi^(4j-3)/((2a)^(2j-2)·(2j-2)!·(4j-3)), and term j of y has exponent 4j-1, power
    ''' 2j-1 and divisor (4j-1). For j=1 these terms are xi and xi³/(6a), and the second x term is
    ''' -xi⁵/(40a²). The totals accumulate in x_i and y_i, while x and y keep only the last terms.
    ''' </summary>
    Public Sub hhqxmk(ByVal xi, ByVal a)
        Dim ji, shang, xia As Double, j As Integer = 1
        shang = 1#
        x_i = 0 : y_i = 0
        ' Terms keep being added until both the latest x term and the latest y term are within
        ' 4e-4 in absolute value.
        Do
            ji = ((-xi) ^ (j - 1)) * (xi ^ (3 * j - 2))
            ' shang builds the factorial. It starts at 1 and is reset to 1 before each factorial,
            ' so for j=1 the empty loop leaves 0! = 1.
            For i = 1 To 2 * j - 2
                shang = i * shang
            Next i
            xia = ((2 * a) ^ (2 * j - 2)) * shang * (4 * j - 3)
            x = ji / xia
            ji = ((-xi) ^ (j - 1)) * (xi ^ (3 * j))
            shang = 1
            For i = 1 To 2 * j - 1
                shang = shang * i
            Next i
            xia = ((2 * a) ^ (2 * j - 1)) * shang * (4 * j - 1)
            y = ji / xia
            x_i = x_i + x
            y_i = y_i + y
            j += 1 : shang = 1
        Loop While (Math.Abs(x) > 4 * 10 ^ -4 Or Math.Abs(y) > 4 * 10 ^ -4)
    End Sub
#End Region
#Region "坐标增算模块"
    ''' <summary>
    ''' Moves from (a_x, a_y) along bearing fwj (in degrees) for distance bc. X uses the cosine and
    ''' Y the sine, so bearings are measured from the X axis toward the Y axis. The results jsx and
    ''' jsy are rounded half up to 4 decimals.
    ''' </summary>
    Public Sub zbzs(ByVal a_x As Double, ByVal a_y As Double, ByVal fwj As Double, ByVal bc As Double)
        Dim x_bc, y_bc As Double
        x_bc = bc * Math.Cos(fwj * Math.PI / 180)

        y_bc = bc * Math.Sin(fwj * Math.PI / 180)
        jsx = a_x + x_bc
        jsy = a_y + y_bc
        jsx = Int(jsx * 10000 + 0.5) / 10000
        jsy = Int(jsy * 10000 + 0.5) / 10000
    End Sub
#End Region

#Region "坐标反算模块"
    ''' <summary>
    ''' Computes distance and bearing from A to B. For distinct points, jsbc is the distance and
    ''' jsfwj the bearing in degrees in [0, 360), using the same convention as zbzs. The distance
    ''' comes from dividing the larger coordinate difference by the cosine or sine of the raw angle,
    ''' and its sign is dropped afterwards.
    ''' </summary>
    Public Sub zbfs(ByVal a_x As Double, ByVal a_y As Double, ByVal b_x As Double, ByVal b_y As Double)
        Dim xa, ya, x00, xc, fwj As Double
        xa = b_x - a_x : ya = b_y - a_y
        x00 = Math.Atan(ya / xa)
        If Math.Abs(xa) > Math.Abs(ya) Then
            xc = xa / Math.Cos(x00)
        Else
            xc = ya / Math.Sin(x00)
        End If
        If xc < 0 Then
            xc = -xc
        End If
        jsbc = xc
        fwj = x00 * 180 / Math.PI
        ' Example: A=(0,0) and B=(-3,4) give an arctangent of -53.13°. Because xa<0, 180 is added,
        ' giving 126.87°. The distance 4/sin(-53.13°) = -5 becomes 5.
        If (xa < 0 And ya >= 0) Or (xa < 0 And ya < 0) Then
            fwj = fwj + 180
        End If
        If xa >= 0 And ya < 0 Then
            fwj = fwj + 360
        End If
        jsfwj = fwj
    End Sub
#End Region

    ''' <summary>
    ''' Digits and backspace always pass. A decimal point passes only if the box has none yet, and a
    ''' minus sign only while the box is empty. Every other key is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress, TextBox4.KeyPress, TextBox16.KeyPress, TextBox8.KeyPress, TextBox7.KeyPress, TextBox20.KeyPress, TextBox3.KeyPress, TextBox19.KeyPress, TextBox2.KeyPress, TextBox1.KeyPress, TextBox9.KeyPress
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = Chr(8) Then
            If e.KeyChar = "." And InStr(CType(sender, TextBox).Text, ".") > 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        ElseIf e.KeyChar = "-" And CType(sender, TextBox).Text = "" Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' First sets yigao to szdgc (set by ComboBox4) plus TextBox19, treating a blank TextBox20 as a
    ''' jiegouc of 0. Without a station or a TextBox19 value, yigao is 0. It then shows the distance
    ''' and bearing between two different control points using jszjd.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboBox4.Text <> "" And TextBox19.Text <> "" Then
            If TextBox20.Text = "" Then
                jiegouc = 0
            Else
                jiegouc = Val(TextBox20.Text)
            End If
            yigao = szdgc + Val(TextBox19.Text)
            TextBox21.Text = yigao
        Else
            yigao = 0
            TextBox21.Text = ""
        End If
        If ComboBox1.Text <> "" And ComboBox2.Text <> "" Then
            If ComboBox1.Text = ComboBox2.Text Then
                MsgBox("导线点编号相同！")
            Else
                x0 = Val(TextBox1.Text)
                y0 = Val(TextBox2.Text)
                x1 = Val(TextBox3.Text)
                y1 = Val(TextBox4.Text)
                jszjd()
                TextBox6.Text = strjuli
                TextBox5.Text = strjiaodu
            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes distance and bearing from (x0,y0) to (x1,y1). When the points lie on a line
    ''' parallel to an axis, the bearing is set directly to 0, 90, 180 or 270 degrees instead of
    ''' using the arctangent. Coincident points give a distance and bearing of 0.
    ''' </summary>
    Sub jszjd()
        Dim xa, ya As Double
        xa = x1 - x0
        ya = y1 - y0
        juli = Math.Sqrt(xa ^ 2 + ya ^ 2)
        If xa = 0 And ya = 0 Then
            jiaodu = 0 : juli = 0
        Else
            If xa = 0 Or ya = 0 Then
                If xa = 0 And y1 < y0 Then
                    jiaodu = Math.PI * 3 / 2
                End If
                If xa = 0 And y1 > y0 Then
                    jiaodu = Math.PI / 2
                End If
                If ya = 0 And x1 > x0 Then
                    jiaodu = 0
                End If
                If ya = 0 And x1 < x0 Then
                    jiaodu = Math.PI
                End If
            Else
                jiaodu = Math.Atan(ya / xa)
            End If
            If Math.Abs(xa) > Math.Abs(ya) Then
                juli = xa / Math.Cos(jiaodu)
            Else
                juli = ya / Math.Sin(jiaodu)
            End If
            If (juli < 0) Then
                juli = -juli
            End If
        End If
        ' The distance is rounded half up to 3 decimals. The bearing is converted to degrees and
        ' brought into [0, 360) by the same quadrant rules as zbfs.
        strjuli = Int(juli * 1000 + 0.5) / 1000
        jiaodu = jiaodu * 180 / Math.PI
        If (xa < 0 And ya > 0) Or (xa < 0 And ya < 0) Then
            jiaodu = jiaodu + 180
        End If
        If xa > 0 And ya < 0 Then
            jiaodu = jiaodu + 360
        End If
        ' Formats the bearing as degrees, minutes and seconds, with minutes truncated and seconds
        ' rounded to 2 decimals. For example, 126.8699° becomes 126°52′11.63″.
        strjiaodu = Int(jiaodu) & "°" & Int((jiaodu - Int(jiaodu)) * 60) & "′" & Math.Round(((((jiaodu - Int(jiaodu)) * 60) - Int((jiaodu - Int(jiaodu)) * 60)) * 60), 2) & "″"
    End Sub
#Region "导线点选择"
    ''' <summary>
    ''' Looks up the chosen name in dxd, where column 0 is the name, column 1 is X and column 2 is
    ''' Y. It fills the first point's boxes and czx/czy. If a name repeats, the last match wins.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim i As Integer

        For i = 0 To dxdgeshu - 1
            If dxd(i, 0) = ComboBox1.Text Then
                TextBox1.Text = dxd(i, 1)
                TextBox2.Text = dxd(i, 2)
                czx = Val(TextBox1.Text)
                czy = Val(TextBox2.Text)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Performs the same lookup for the second point, but does not update czx/czy.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        For i = 0 To dxdgeshu - 1
            If dxd(i, 0) = ComboBox2.Text Then
                TextBox3.Text = dxd(i, 1)
                TextBox4.Text = dxd(i, 2)
            End If
        Next i
    End Sub
#End Region

#Region "高度选择"
    ''' <summary>
    ''' Sets szdgc to the elevation of the chosen station. szdgc keeps its old value if no name
    ''' matches.
    ''' </summary>
    Private Sub ComboBox4_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedValueChanged
        For i = 0 To szdgeshu - 1
            If szd(i, 0) = ComboBox4.Text Then
                szdgc = szd(i, 1)
            End If
        Next i
    End Sub
#End Region

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens Form5 and hides this form rather than closing it, so the instance and its fields
    ''' remain.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Form5.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Finds the chainage and offset of the point typed in TextBox15/16, doing nothing if either
    ''' box is blank. When shuzul = 5, the line is treated as straight from qidian to zongd.
    ''' Otherwise xianxing chooses between fslc and fslc1.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox15.Text <> "" And TextBox16.Text <> "" Then
            fslcx = Val(TextBox15.Text)
            fslcy = Val(TextBox16.Text)
            If shuzul = 5 Then
                jsfwj = Math.Atan2(zongd_y - qidian_y, zongd_x - qidian_x)
                Dim fwjg, x_jl, y_jl, bc, cha As Double
                fwjg = jsfwj
                jsfwj = Math.Atan2(fslcy - qidian_y, fslcx - qidian_x)
                bc = Math.Sqrt((fslcx - qidian_x) ^ 2 + (fslcy - qidian_y) ^ 2)
                ' Projects the point using the angle between the line and the direction to the
                ' point. The cosine part is the distance along the line and the sine part is the
                ' offset, with a negative value meaning left. Int floors both values, so -1.2345
                ' becomes -1.235. The chainage is kaishi plus the along-line part.
                cha = jsfwj - fwjg
                y_jl = bc * Math.Sin(cha)
                x_jl = bc * Math.Cos(cha)
                y_jl = Int(y_jl * 1000) / 1000
                x_jl = Int(x_jl * 1000) / 1000
                If y_jl < 0 Then
                    TextBox18.Text = "左边距中心" & Math.Abs(y_jl) & "m"
                Else
                    TextBox18.Text = "右边距中心" & Math.Abs(y_jl) & "m"
                End If
                TextBox17.Text = kaishi + x_jl
            Else
                If xianxing = "jdf" Then
                    fslc()
                    fsdk = False
                End If
                If xianxing = "xyf" Then
                    fslc1()
                    fsdk = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Iteratively finds the chainage dki on the plan alignment pqx whose perpendicular passes
    ''' through (fslcx, fslcy). Both k and dki start at zhongjianzhi, and k is the same field that
    ''' gcjs reads. Each pass takes the centreline point at dki and moves dki by the along-tangent
    ''' distance to the target.
    ''' </summary>
    Public Sub fslc1()
        Dim fwj, bc As Double
        Dim du, fens, fen, miao As Double
        Dim a3, x0, y0, x00 As Double
        k = zhongjianzhi : dki = k
L1:
        kaishi = Val(pqx(0, 0))
        jieshu = Val(pqx(pqxgeshu - 1, 3))
        ' The centreline point and bearing are refreshed only while dki lies between the first
        ' element's start and the last element's end; past either end the search is refused.
        If dki >= kaishi And dki <= jieshu Then
            For i = 0 To pqxgeshu - 1
                If (dki >= Val(pqx(i, 0)) And dki <= Val(pqx(i, 3))) Then
                    DKa = Val(pqx(i, 0))
                    DKb = Val(pqx(i, 3))
                    Xa = Val(pqx(i, 1))
                    Ya = Val(pqx(i, 2))
                    ' Column 6 holds a direction packed as dd.mmss. For example, 45.3015 unpacks
                    ' to 45 + 30/60 + 15/3600 = 45.50417° and is then converted to radians.
                    Ca = Val(pqx(i, 6))
                    du = Fix(Ca)
                    fens = (Ca - du) * 100
                    fen = Fix(fens)
                    miao = (fens - fen) * 100

                    f = du + fen / 60 + miao / 3600
                    Ca = f * Math.PI / 180
                    Ra = Val(pqx(i, 4))
                    Rb = Val(pqx(i, 5))
                    ' ZBJS with selectors 1, 2 and 3 supplies the centreline X, Y and a direction
                    ' in radians, which is kept in degrees as e. Every element whose range
                    ' contains dki is processed, so at a shared boundary the later element's
                    ' values are kept.
                    x = ZBJS(dki, 1)
                    y = ZBJS(dki, 2)
                    j = ZBJS(dki, 3)
                    e = j * 180 / Math.PI
                End If
            Next i
        Else
            MsgBox("桩号超出范围")
            Exit Sub
        End If
        ' Applies the same inverse computation as zbfs, from the centreline point to the target
        ' point.
        x0 = fslcx - x : y0 = fslcy - y
        x00 = Math.Atan(y0 / x0)
        If Math.Abs(x0) > Math.Abs(y0) Then
            a3 = x0 / Math.Cos(x00)
        Else
            a3 = y0 / Math.Sin(x00)
        End If
        jsbc = Math.Abs(a3)
        fwj = x00 * 180 / Math.PI
        If (x0 < 0 And y0 >= 0) Or (x0 < 0 And y0 < 0) Then
            fwj = fwj + 180
        End If
        If x0 >= 0 And y0 < 0 Then
            fwj = fwj + 360
        End If
        jsfwj = fwj
        ' bc is the angle between the tangent and the direction to the target, and d is the
        ' along-tangent distance. While |d| exceeds 0.001, the search returns to L1, which also
        ' re-checks the chainage range.
        bc = jsfwj - e
        d = jsbc * Math.Cos(bc * Math.PI / 180)
        dki += d

        If Math.Abs(d) > 10 ^ -3 Then
            GoTo L1
        End If
        ' The offset is the perpendicular component, with a negative value meaning left. Both the
        ' offset and the chainage are floored to 3 decimals.
        g = Int(Math.Sin(bc * Math.PI / 180) * jsbc * 1000) / 1000
        dki = Int(dki * 1000) / 1000
        If g < 0 Then
            TextBox18.Text = "左边距中心" & Math.Abs(g) & "m"
        Else
            TextBox18.Text = "右边距中心" & Math.Abs(g) & "m"
        End If
        TextBox17.Text = dki
    End Sub

End Class
