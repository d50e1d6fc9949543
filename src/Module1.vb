''' <summary>
''' Holds the state shared by the forms: the string tables pqx, sqx, dxd and szd, the path parts
''' mulu, xmmc and wjmc, the grid DataTable Dt, and many scratch numbers. SPS integrates along a
''' segment whose curvature changes linearly from 1/Ra at DKa to 1/Rb at DKb, giving X, Y, azimuth
''' or an "x,y" string for station dki. ZBJS calls SPS with the module fields DKa, DKb, Xa, Ya, Ca,
''' Ra and Rb, so those must be set first.
''' </summary>
Module Module1

    Public zhongjianzhi As Double
    Public Const pi As Double = 3.141592654
    '定义最常用的共用参数
    Public jdzh As Double   '交点桩号
    Public pqxgeshu As Integer '平曲线个数
    Public sqxgeshu As Integer '竖曲线个数
    Public dxdgeshu As Integer '导向点个数
    Public szdgeshu As Integer '水准点个数
    Public pqx(100, 10) As String '定义平曲线的起点桩号、终点桩号、起点X坐标、起点Y坐标、终点X坐标、终点Y坐标、交点X坐标、交点Y坐标、半径、夹角、交点桩号共计11个值
    Public sqx(100, 10) As String '定义竖曲线的起点桩号、终点桩号、起点高程、终点高程、起点半径、终点半径、交点桩号、交点高程共计8个值
    Public dxd(100, 10) As String '定义导向点的桩号、X值、Y值、夹角、提前量共计5个值
    Public szd(100, 10) As String '定义水准点的点号、X、Y、H、桩号共计5个值
    ''' <summary>
    ''' Each of these arrays is overwritten by a Split result, so its declared size does not limit
    ''' how many fields a line may have.
    ''' </summary>
    Public lsszd(10) As String '用于函数中的数组变量
    Public lspqx(10) As String
    Public lssqx(10) As String
    Public lsdxd(10) As String
    Public qxshuzu(50, 9) As Double
    Public yaoshu(50, 20) As Double
    Public k As Double
    Public d As Double
    Public buchang As Integer
    Public g As Double
    Public e As Double
    Public s As Double
    Public h As Double
    Public c As Double
    Public u As Double
    Public v As Double
    Public t As Double
    Public z As Double
    Public w As Double
    Public a As Double
    Public xi As Double
    Public x_i As Double
    Public y_i As Double
    Public szdgc As Double
    Public szdhs As Double
    Public jiegouc As Double
    Public yigao As Double
    Public wjmc As String
    Public xmmc As String
    Public strjuli As String
    Public baoch As Boolean
    ''' <summary>
    ''' i and j are Doubles used as indexes and loop counters by the forms; SPS also writes its end
    ''' azimuth into j.
    ''' </summary>
    Public i As Double
    Public j As Double
    Public quxianshu As Integer
    Public daoxiandianshu As Integer
    Public pingquxianshu As Integer
    Public jingdu As Integer
    Public strjiaodu As String
    Public xinjian As Boolean
    Public jiaodu As Double
    Public juli As Double
    Public dki As Double
    Public x1 As Double
    Public y1 As Double
    Public x0 As Double
    Public y0 As Double
    Public dk As Boolean
    Public xj As Boolean
    Public x As Double
    Public y As Double
    Public czx As Double
    Public czy As Double
    Public jsx As Double
    Public jsy As Double
    Public jsfwj As Double
    Public jsbc As Double
    Public ybx As Double
    Public yby As Double
    Public zbx As Double
    Public zby As Double
    Public gc As Double
    Public jieshu As Double
    '定义全局变量
    Public mulu As String
    Public bianji As Boolean
    Public xxkaishi As String
    Public xxjieshu As String
    Public shuzul As Integer
    Public qidian_x As Double
    Public jiao As Double
    Public hangshu1 As Integer
    Public bzjuli As Double
    Public hangshu As Integer
    Public qidian_y As Double
    Public zongd_x As Double
    Public zongd_y As Double
    Public wusqx As Boolean
    Public kaishi As Double
    Public feng As String
    Public miao As String
    Public zx2 As Double
    Public zy2 As Double
    Public fslcx As Double
    Public fslcy As Double
    Public qdx As Double
    Public qdy As Double
    Public qidian As Double
    Public jdx As Double
    Public jdy As Double
    Public ls1 As Double
    Public ls2 As Double
    Public f As Decimal
    Public zj As Double
    Public q As Decimal
    Public r As Double
    Public l As Double
    Public t1 As Double
    Public zh As Double
    Public zhx As Double
    Public zhy As Double
    Public hy As Double
    Public hyx As Double
    Public hyy As Double
    Public yh As Double
    Public yhx As Double
    Public yhy As Double
    Public hz As Double
    Public hzx As Double
    Public hzy As Double
    Public hang As Integer
    Public mc As String
    Public dw As String
    Public jsr As String
    Public fhr As String
    Public rq As String
    Public t2 As Double
    Public q1 As Double
    Public q2 As Double
    Public p1 As Double
    Public p2 As Double
    Public cl As Double
    ''' <summary>
    ''' One DataTable shared by all code; Form8 adds columns and rows to it and binds it to Form4's
    ''' grid.
    ''' </summary>
    Public Dt As New DataTable
    Public jianju As Double
    Public textafter(10) As String
    Public shuzushuliang As Integer
    Public diz As Integer
    Public strdxd As String
    Public fsdk As Boolean
    Public xianxing As String
    Public editCell As New DataGridCell()
    Public cellPos As New Rectangle()
    Public LineType As Integer
    Public a0 As String
    Public a1 As String
    Public a2 As String
    Public a3 As String
    Public a4 As String
    Public a5 As String
    Public a6 As String
    Public a7 As String
    Public flag As String
    Public biaoji As String
    Public N As Integer
    Public Pa As Double
    Public Pb As Double
    Public Pii As Double
    Public DKk As Double
    Public P As Double
    Public DKa As Double
    Public DKb As Double
    Public Xa As Double
    Public Ya As Double
    Public Ca As Double
    Public Ra As Double
    Public Rb As Double
    Public qxh As Double
    Public fwj As Double
    Public jffw As Double
    Public dzd As Double
    Public ss As Double

    ''' <summary>
    ''' Uses module fields N, Pa, Pb, Pii, k, DKk, P, c, h, u, v, w, z, j, x and y as working
    ''' storage. A radius of 0 means zero curvature; radii are signed, so the sign of 1/R sets the
    ''' turning direction.
    ''' </summary>
    Function SPS(ByVal dki As Double, ByVal cs As Integer, ByVal DKa As Double, ByVal DKb As Double, ByVal Xa As Double, ByVal Ya As Double, ByVal Ca As Double, ByVal Ra As Double, ByVal Rb As Double)
        N = 120
        If Ra = 0 And Rb <> 0 Then
            Pa = 0
            Pb = 1 / Rb
        ElseIf Rb = 0 And Ra <> 0 Then
            Pb = 0
            Pa = 1 / Ra
        ElseIf Ra = 0 And Rb = 0 Then
            Pa = 0
            Pb = 0
        Else
            Pa = 1 / Ra
            Pb = 1 / Rb
        End If

        ' Curvature at dki by linear interpolation; DKb must differ from DKa. The end azimuth j is
        ' Ca plus the mean of start and current curvature times the distance, the exact integral
        ' of a linear curvature.
        Pii = Pa + (Pb - Pa) * (dki - DKa) / (DKb - DKa)
        j = Ca + 0.5 * (Pa + Pii) * Math.Abs(dki - DKa)

        ' Composite Simpson's rule with N = 120 intervals of width h sampled at half steps: odd k
        ' are midpoints (weight 4, in u and v), even k are interior nodes (weight 2, in w and z).
        h = Math.Abs(dki - DKa) / N
        w = 0
        z = 0
        u = 0
        v = 0

        For k = 1 To 2 * N - 1
            DKk = DKa + k * h / 2
            P = Pa + (Pb - Pa) * (DKk - DKa) / (DKb - DKa)
            c = Ca + 0.5 * (Pa + P) * Math.Abs(DKk - DKa)
            If (k Mod 2 = 0) Then
                w = w + Math.Cos(c)
                z = z + Math.Sin(c)
            ElseIf (k Mod 2 = 1) Then
                u = u + Math.Cos(c)
                v = v + Math.Sin(c)
            End If
        Next

        ' Worked case: with Ra = Rb = 0 every angle is Ca, the weights total 1 + 4×120 + 2×119 + 1
        ' = 720, and 720·h/6 = 120h, the full length, so x = Xa + length·cos(Ca).
        x = Xa + h / 6 * (Math.Cos(Ca) + 4 * u + 2 * w + Math.Cos(j))
        y = Ya + h / 6 * (Math.Sin(Ca) + 4 * v + 2 * z + Math.Sin(j))
        ' Azimuth is in radians, as Math.Cos and Math.Sin take it; a cs outside 1–4 shows a
        ' message and leaves the result as Nothing.
        If cs = 1 Then
            SPS = x
        ElseIf cs = 2 Then
            SPS = y
        ElseIf cs = 3 Then
            SPS = j
        ElseIf cs = 4 Then
            SPS = Format(x, "0.000") & "," & Format(y, "0.000")
        Else
            MsgBox("输出参数只能是1，2，3，4！1代表X坐标，2是Y坐标，3是方位角，4是X.Y坐标。")
        End If
    End Function

    Function ZBJS(ByVal dki As Double, ByVal cs As Integer)
        '返回交点的坐标及方位角
        ZBJS = SPS(dki, cs, DKa, DKb, Xa, Ya, Ca, Ra, Rb)
    End Function

End Module
