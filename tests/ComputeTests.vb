''' <summary>
''' The calculations on Form1 for a project opened through Form2. The expected coordinates are
''' worked out apart from the program: a circular curve of R 500 turning 30° from bearing 0 at
''' 交点 200 (5000, 5000), whose ZH is 66.025; 线元 of a straight at 45° from (1000, 2000) to 100,
''' then an arc of R 1000 to 300; a straight line from (1000, 1000) to (1300, 1400).
''' </summary>
Public Class ComputeTests
    ''' <summary>
    ''' Eight fields make Form2.duru take the 交点 method and store the turn side +1 from the 30° 偏角.
    ''' With R 500, T = 500·tan 15° = 133.975 and the arc is 500·π/6 = 261.799, so ZH = 200 −
    ''' 133.975 = 66.025 and HZ = 327.824.
    ''' </summary>
    Const RightCurve = "200,5000,5000,0,0,500,30.0000,0.0000"
    ''' <summary>
    ''' Seven fields make duru choose 线元. The first element is a straight at 45° from chainage 0 at
    ''' (1000, 2000) to 100, and it ends at (1070.711, 2070.711), where the second element starts.
    ''' </summary>
    Const Elements1 = "0,1000,2000,100,0,0,45.0000"
    ''' <summary>
    ''' The arc of R 1000 runs from 100 to 300 and turns right in this data. At 200 it is 0.1 rad
    ''' along, so the chord 2·1000·sin 0.05 = 99.958 at 47.865° lands at (1137.771, 2144.836).
    ''' </summary>
    Const Elements2 = "100,1070.711,2070.711,300,1000,1000,45.0000"
    ''' <summary>
    ''' The five fields give a 500 m line with direction (0.6, 0.8), so chainage 100 is (1060, 1080)
    ''' and 200 is (1120, 1160).
    ''' </summary>
    Const StraightLine = "0,1000,1000,1300,1400"

    <Fact>
    Sub Station_gives_backsight_and_line_of_sight_and_refuses_the_same_point()
        Run(Sub()
                OpenProject("测站", RightCurve)
                SetUpStation("1.5")
                Dim f = Forms.Form1
                ' The station is D1 (4900, 4900) and the backsight D2 (5000, 4800), as the 导线点
                ' file reads in EditTests. That puts the backsight at dX +100, dY −100: √(100² +
                ' 100²) = 141.421 away at 315°.
                Assert.Equal("141.421", f.TextBox6.Text)
                Assert.Equal("315°0′0″", f.TextBox5.Text)
                Assert.Equal("106.5", f.TextBox21.Text)

                ' CheckBox1 opens TextBox3 and TextBox4 for a typed backsight. (5000, 5000) lies
                ' at +100, +100 from D1, hence 45°.
                f.CheckBox1.CheckState = CheckState.Checked
                Assert.False(f.TextBox3.ReadOnly)
                f.TextBox3.Text = "5000"
                f.TextBox4.Text = "5000"
                f.Button1.PerformClick()
                Assert.Equal("45°0′0″", f.TextBox5.Text)
                f.CheckBox1.CheckState = CheckState.Unchecked
                Assert.True(f.TextBox3.ReadOnly)

                ' A backsight that is the station's own point is refused with a message instead of
                ' being computed.
                f.ComboBox2.SelectedItem = "D1"
                f.Button1.PerformClick()
                Assert.Equal({"导线点编号相同！"}, Messages)
            End Sub)
    End Sub

    <Fact>
    Sub Stake_out_on_a_curve_gives_coordinates_elevation_and_reading()
        Run(Sub()
                OpenProject("交点法", RightCurve)
                SetUpStation("1.5")
                Stake("150")
                Dim f = Forms.Form1
                ' ZH is (4866.025, 5000) and the curve turns right about (4866.025, 5500).
                ' Chainage 150 is 83.975 past ZH, 0.16795 rad (9°37′), so X = 4866.025 + 500·sin
                ' 0.16795 and Y = 5000 + 500·(1 − cos 0.16795).
                AssertNear(4949.606, f.TextBox12.Text)
                AssertNear(5007.035, f.TextBox13.Text)
                ' From D1 the stake lies at dX 49.606, dY 107.035, which is 117.971 away at 65°8′.
                AssertNear(117.971, f.TextBox11.Text)
                Assert.StartsWith("65°8′", f.TextBox10.Text)
                Assert.StartsWith("9°37′", f.TextBox23.Text)
                Assert.Equal("102.867", f.TextBox14.Text)
                ' The expected reading is the line-of-sight height 106.5 less the design
                ' elevation, plus 0.2.
                AssertNear(106.5 - 102.867 + 0.2, f.TextBox22.Text)

                ' Side stakes lie 10 m square to the tangent at 9.623°. The right one, along
                ' 99.623°, adds (−1.672, +9.859); the left one, along −80.377°, adds the opposite.
                Stake("150", "右边桩", "90", "10")
                AssertNear(4947.934, f.TextBox12.Text)
                AssertNear(5016.894, f.TextBox13.Text)
                Stake("150", "左边桩", "90", "10")
                AssertNear(4951.277, f.TextBox12.Text)
                AssertNear(4997.176, f.TextBox13.Text)
            End Sub)
    End Sub

    <Fact>
    Sub A_stake_keeps_to_its_curve_and_profile_near_their_ends()
        Run(Sub()
                Dim f = Forms.Form1
                ' The HZ as shown, 327.825, lies just past the unrounded 327.8248.
                OpenProject("无竖曲线", RightCurve)
                Reopen("无竖曲线")
                ' This stake lies on the outgoing tangent, so it is the 交点 plus T along 30°: 5000
                ' + 133.975·cos 30° = 5116.025 and 5000 + 133.975·sin 30° = 5066.987.
                Stake("327.825")
                AssertNear(5116.025, f.TextBox12.Text)
                AssertNear(5066.987, f.TextBox13.Text)
                ' At 100 the vertical curve has run 200 m from its start, past the HZ at 151.13.
                OpenProject("长竖曲线", "100,5000,5000,0,0,200,30.0000,0.0000")
                ' The grades are +0.02 and −0.02, so the tangent length is 20000·0.04/2 = 400. At
                ' 100 the tangent height 102 drops by 200²/(2·20000) = 1, giving 101.
                Reopen("长竖曲线", "0,100,0", "300,106,20000", "700,98,5000", "1000,100,0")
                Stake("100")
                AssertNear(4999.361, f.TextBox12.Text)
                AssertNear(5007.137, f.TextBox13.Text)
                Assert.Equal("101", f.TextBox14.Text)
                ' Grades +0.02 then 0 with R 6000 give a curve from 140 to 260. Chainage 100 lies
                ' on the grade at 100 + 2 = 102. At 200 the tangent height 104 drops by 60²/12000
                ' = 0.3.
                Reopen("长竖曲线", "0,100,0", "200,104,6000", "600,104,0")
                Stake("100")
                Assert.Equal("102", f.TextBox14.Text)
                Stake("200")
                Assert.Equal("103.7", f.TextBox14.Text)
            End Sub)
    End Sub

    <Fact>
    Sub A_negative_deflection_turns_the_curve_left()
        Run(Sub()
                ' The negative 偏角 makes duru store the turn side −1, which mirrors the offset from
                ' the incoming tangent: Y becomes 5000 − 7.035.
                OpenProject("左转", "200,5000,5000,0,0,500,-30.0000,0.0000")
                Stake("150")
                AssertNear(4949.606, Forms.Form1.TextBox12.Text)
                AssertNear(4992.965, Forms.Form1.TextBox13.Text)
            End Sub)
    End Sub

    <Fact>
    Sub Seven_fields_are_elements_and_a_chainage_out_of_range_is_refused()
        Run(Sub()
                OpenProject("线元法", Elements1, Elements2)
                Assert.Equal("xyf", Module1.xianxing)
                ' The tangent at 200 is at 50.730°, so 10 m right along 140.730° adds (−7.741,
                ' +6.330).
                Stake("200", "右边桩", "90", "10")
                AssertNear(1130.029, Forms.Form1.TextBox12.Text)
                AssertNear(2151.166, Forms.Form1.TextBox13.Text)
                Stake("200")
                AssertNear(1137.771, Forms.Form1.TextBox12.Text)
                AssertNear(2144.836, Forms.Form1.TextBox13.Text)
                ' Chainage 400 lies past 300, the end of the last element.
                Stake("400")
                Assert.Equal({"桩号超出范围"}, Messages)
            End Sub)
    End Sub

    <Fact>
    Sub Five_fields_are_a_straight_line_and_a_wrong_skew_is_refused()
        Run(Sub()
                OpenProject("直线", StraightLine)
                Stake("100")
                AssertNear(1060, Forms.Form1.TextBox12.Text)
                AssertNear(1080, Forms.Form1.TextBox13.Text)
                Stake("100", "左边桩", "180", "10")
                Assert.Single(Messages)
                Assert.StartsWith("你输入的斜交角度有问题！", Messages(0))
                ' This line runs due south, dX −100 and dY 0, so its bearing must come out at
                ' 180°: 50 along is (950, 1000).
                OpenProject("向南直线", "0,1000,1000,900,1000")
                Stake("50")
                AssertNear(950, Forms.Form1.TextBox12.Text)
                AssertNear(1000, Forms.Form1.TextBox13.Text)
            End Sub)
    End Sub

    <Fact>
    Sub Chainage_and_side_of_a_point_for_the_three_line_methods()
        Run(Sub()
                OpenProject("反算交点法", RightCurve)
                ' These are the side stakes worked out for stake-out, so the inverse must give
                ' back chainage 150 and a 10 m offset on each side.
                FindChainage(4947.934, 5016.894, 150, "右边距中心", 10)
                FindChainage(4951.277, 4997.176, 150, "左边距中心", 10)
                OpenProject("反算线元法", Elements1, Elements2)
                FindChainage(1130.029, 2151.166, 200, "右边距中心", 10)
                ' (900, 1900) lies behind the first element's start (1000, 2000) along 45°, which
                ' is before chainage 0.
                Forms.Form1.TextBox15.Text = "900"
                Forms.Form1.TextBox16.Text = "1900"
                Forms.Form1.Button3.PerformClick()
                Assert.Equal({"桩号超出范围"}, Messages)
                ' Chainage 1000 is at (2000, 3000) with direction (0.6, 0.8), so 1100 is (2060,
                ' 3080). The right normal (−0.8, 0.6) and the left normal (0.8, −0.6), each times
                ' 10, give the two points.
                OpenProject("反算直线", "1000,2000,3000,2300,3400")
                FindChainage(2052, 3086, 1100, "右边距中心", 10)
                FindChainage(2068, 3074, 1100, "左边距中心", 10)
                ' This line has dX −10 over dY 400. Chainage 1100 is (1997.501, 3099.969), and 10
                ' m left along (0.99969, 0.02499) lands at (2007.498, 3100.219).
                OpenProject("反算近Y轴直线", "1000,2000,3000,1990,3400")
                FindChainage(2007.498, 3100.219, 1100, "左边距中心", 10)
            End Sub)
    End Sub

    Private Sub FindChainage(x As Double, y As Double, chainage As Double, side As String, offset As Double)
        Dim f = Forms.Form1
        f.TabControl1.SelectedTab = f.TabPage3
        f.TextBox15.Text = x.ToString()
        f.TextBox16.Text = y.ToString()
        f.Button3.PerformClick()
        ' TextBox18 holds the side words, the offset and a trailing m. The 0.003 allowance covers
        ' rounding in the shown values.
        AssertNear(chainage, f.TextBox17.Text, 0.003)
        Assert.StartsWith(side, f.TextBox18.Text)
        AssertNear(offset, f.TextBox18.Text.Substring(side.Length).TrimEnd("m"c), 0.003)
    End Sub

    <Fact>
    Sub Batch_saves_a_table_for_the_three_line_methods()
        Run(Sub()
                OpenProject("批量交点法", RightCurve)
                ' At 200 the curve has run 133.975 past ZH, which is 0.26795 rad. The centre is
                ' (4866.025 + 132.377, 5000 + 17.842), and 10 m left along −74.65° adds (+2.647,
                ' −9.643).
                AssertBatchRow("4998.403,5017.842", "5001.05,5008.199", "4995.755,5027.485", 103.325)
                OpenProject("批量线元法", Elements1, Elements2)
                AssertBatchRow("1137.771,2144.836", "1145.513,2138.506", "1130.029,2151.166", 103.325)
                OpenProject("批量直线", StraightLine)
                ' On the straight, 200 is (1120, 1160). The left normal (0.8, −0.6) and the right
                ' normal (−0.8, 0.6), each times 10, give the side stakes.
                AssertBatchRow("1120,1160", "1128,1154", "1112,1166", 103.325)
            End Sub)
    End Sub

    Private Sub AssertBatchRow(centre As String, left As String, right As String, elevation As Double)
        Dim f = Forms.Form1
        f.TabControl1.SelectedTab = f.TabPage4
        f.ComboBox5.Text = "中边桩"
        f.TextBox28.Text = "100"
        f.TextBox29.Text = "200"
        f.TextBox25.Text = "20"
        f.TextBox26.Text = "90"
        f.TextBox27.Text = "10"
        Messages.Clear()
        Replies.Enqueue("表一")
        f.Button4.PerformClick()
        Assert.Equal({"保存完毕！"}, Messages)
        Dim lines = ReadLines(Module1.xmmc, "表一")
        ' 100 to 200 by 20 is six stakes, 100, 120, …, 200, under one header line.
        Assert.Equal(7, lines.Length)
        Assert.Equal(",桩号,左边x,左边y,中心x,中心y,右边x,右边y,中心高程", "," & lines(0))
        ' The last row holds chainage 200, the left, centre and right X and Y, and the centre
        ' elevation. The 0.0015 allowance covers values rounded to three places.
        Dim last = lines(6).Split(","c).Select(Function(v) Val(v)).ToArray()
        Assert.Equal(200, last(0))
        Dim expected = (left & "," & centre & "," & right).Split(","c).Select(Function(v) Val(v)).ToArray()
        For n = 0 To 5
            Assert.True(Math.Abs(expected(n) - last(n + 1)) <= 0.0015, lines(6))
        Next
        Assert.Equal(elevation, last(7), 3)
    End Sub

    <Fact>
    Sub Batch_refuses_a_missing_step_or_chainages_past_the_elements_and_takes_a_single_chainage()
        Run(Sub()
                OpenProject("批量无步长", RightCurve)
                Dim f = Forms.Form1
                f.TabControl1.SelectedTab = f.TabPage4
                f.ComboBox5.Text = "中心桩"
                f.TextBox28.Text = "100"
                f.TextBox29.Text = "200"
                ' An empty step is refused with this message alone.
                f.TextBox25.Text = ""
                f.Button4.PerformClick()
                Assert.Equal({"开始和结束桩号或步长错误！"}, Messages)

                f.TextBox28.Text = "0"
                f.TextBox29.Text = "0"
                f.TextBox25.Text = "20"
                ' Start and end both 0 give one stake, on the incoming tangent 66.025 before ZH:
                ' (4866.025 − 66.025, 5000) = (4800, 5000). For 中心桩 the side columns are written
                ' as 0.
                Replies.Enqueue("单桩")
                f.Button4.PerformClick()
                Assert.Equal({"桩号,左边x,左边y,中心x,中心y,右边x,右边y,中心高程", "0,0,0,4800,5000,0,0,100"}, ReadLines("批量无步长", "单桩"))

                f.TextBox28.Text = "100"

                ' From 100 by 300 the second stake is 400, past the elements' end at 300. It is
                ' reported, yet the table is still saved.
                OpenProject("批量超出", Elements1, Elements2)
                f.TextBox29.Text = "400"
                f.TextBox25.Text = "300"
                Messages.Clear()
                Replies.Enqueue("超出")
                f.Button4.PerformClick()
                Assert.Equal({"桩号超出范围", "保存完毕！"}, Messages)
            End Sub)
    End Sub

    <Fact>
    Sub Two_points_gives_distance_and_bearing_of_the_first_and_latest_stake()
        Run(Sub()
                OpenProject("两点", StraightLine)
                ' Emptied so that only stakes made here can fill the first-point boxes.
                Forms.Form5.TextBox3.Text = ""
                Forms.Form5.TextBox4.Text = ""
                Stake("100")
                Stake("150")
                Stake("200")
                Forms.Form1.MenuItem8.PerformClick()
                Dim f5 = Forms.Form5
                Assert.True(f5.Visible)
                ' The first stake, 100, fills the first point and the latest, 200, the second; 150
                ' is passed over.
                Assert.Equal({"1060", "1080", "1120", "1160"}, {f5.TextBox3.Text, f5.TextBox4.Text, f5.TextBox5.Text, f5.TextBox6.Text})
                f5.Button1.PerformClick()
                ' dX 60 and dY 80 give distance 100 and bearing atan(80/60) = 53.13010°, which is
                ' 53°7′48.37″.
                Assert.Equal("100", f5.TextBox1.Text)
                Assert.Equal("53°7′48.37″", f5.TextBox2.Text)
                f5.Button2.PerformClick()
                Assert.True(Forms.Form1.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub About_opens_Form6_and_goes_back()
        Run(Sub()
                ' The 关于 page takes Form1's place, and its button brings Form1 back.
                Forms.Form1.MenuItem3.PerformClick()
                Assert.True(Forms.Form6.Visible)
                Assert.False(Forms.Form1.Visible)
                Forms.Form6.Button1.PerformClick()
                Assert.True(Forms.Form1.Visible)
            End Sub)
    End Sub
End Class
