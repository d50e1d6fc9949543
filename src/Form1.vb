' Main form: on load it works out a 工程项目 folder beside the executable and makes sure the project
' list file 工程项目.ly exists there, storing the folder in mulu, which every later path is built
' from. The menu handlers then show the listed projects in Form2, create a new project and move on
' to Form3, or open Form6. A new project is a subfolder holding four empty .ly files, and its name
' is added to 工程项目.ly, which holds one project name per line in GB2312. The check box and combo
' box handlers lock or unlock groups of text boxes, silver meaning read-only and white editable,
' and Button2 copies TextBox7 and TextBox24 into dki and buchang before calling js, js2 or js3
' according to dk, xianxing and shuzul.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Me.Dispose()
    End Sub
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Up Then
        End If
        If e.KeyCode = Keys.Down Then
        End If

        If e.KeyCode = Keys.Left Then
        End If
        If e.KeyCode = Keys.Right Then
        End If

        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        ' The list is cleared first so that opening the project list twice does not show each name
        ' twice.
        Form2.ListBox1.Items.Clear()

        ' The project list is read and written as GB2312 everywhere in this form, so the Chinese
        ' names survive the round trip. Form1_Load creates the file empty if it is missing, so
        ' this open only fails if the file is removed or locked afterwards.
        Dim objStreamReader As New System.IO.StreamReader(mulu & "\工程项目.ly", System.Text.Encoding.GetEncoding("GB2312"))

        Dim zifu As String
        ' Peek returns -1 only at end of stream, so every line is read, blank ones included, and
        ' each becomes one list item.
        Do While objStreamReader.Peek() <> -1
            zifu = objStreamReader.ReadLine()
            Form2.ListBox1.Items.Add(zifu)
        Loop

        objStreamReader.Close()

        Form2.ListBox1.Text = ""
        Form2.Show()
        ' The form is hidden rather than closed, so it and the values it has set stay available
        ' for the next form to use.
        Call Me.Hide()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' InputBox returns an empty string on Cancel or on empty input, and both cases skip all of
        ' the work below.
        xmmc = InputBox("请输入项目名称", "新建工程")
        If xmmc <> "" Then
            '先检测列表中是否已有同名项目
            Dim objStreamReader As New System.IO.StreamReader(mulu & "\工程项目.ly", System.Text.Encoding.GetEncoding("GB2312"))
            Dim zifu As String
            Do While objStreamReader.Peek() <> -1
                zifu = objStreamReader.ReadLine()
                ' Names differing only in case or trailing spaces name the same folder on Windows,
                ' so they count as the same project.
                If String.Equals(RTrim(zifu), RTrim(xmmc), StringComparison.OrdinalIgnoreCase) Then
                    ' Clearing xmmc is what stops the second If from creating anything, since that
                    ' If runs after this duplicate check.
                    xmmc = ""
                    MsgBox("文件已存在！")
                    Exit Do
                End If
                '读取工程名称文件，如果有同名，则结束；如果没有重名，则打开。
            Loop
            objStreamReader.Close()

        End If

        If xmmc <> "" Then


            '创建目录
            System.IO.Directory.CreateDirectory(mulu & "\" & xmmc)

            '创建各个文件
            Using myStream As System.IO.FileStream = New System.IO.FileStream(mulu & "\" & xmmc & "\导线点.ly", System.IO.FileMode.Create)
                Dim mysRead As System.IO.StreamReader = New System.IO.StreamReader(myStream)
                mysRead.Close()
            End Using

            Using myStream As System.IO.FileStream = New System.IO.FileStream(mulu & "\" & xmmc & "\平曲线.ly", System.IO.FileMode.Create)
                Dim mysRead As System.IO.StreamReader = New System.IO.StreamReader(myStream)
                mysRead.Close()
            End Using

            Using myStream As System.IO.FileStream = New System.IO.FileStream(mulu & "\" & xmmc & "\竖曲线.ly", System.IO.FileMode.Create)
                Dim mysRead As System.IO.StreamReader = New System.IO.StreamReader(myStream)
                mysRead.Close()
            End Using

            Using myStream As System.IO.FileStream = New System.IO.FileStream(mulu & "\" & xmmc & "\水准点.ly", System.IO.FileMode.Create)
                Dim mysRead As System.IO.StreamReader = New System.IO.StreamReader(myStream)
                mysRead.Close()
            End Using

            '创建工程项目列表
            Dim objStreamReader2 As System.IO.StreamReader
            objStreamReader2 = New System.IO.StreamReader(mulu & "\工程项目.ly", System.Text.Encoding.GetEncoding("GB2312"))
            Dim TextLine2 As String
            TextLine2 = ""
            Dim jishu As Integer
            jishu = 0
            ' Blank lines are dropped while the list is rebuilt, so gaps left in the file do not
            ' build up over time.
            Do While objStreamReader2.Peek() <> -1
                Dim t As String
                t = objStreamReader2.ReadLine()
                If t <> "" Then
                    TextLine2 = TextLine2 & t & vbCrLf
                End If
            Loop
            objStreamReader2.Close()


            Dim objStreamWriter As System.IO.StreamWriter
            '创建一个StreamWriter的实例，用以在文件中写入字符
            objStreamWriter = New System.IO.StreamWriter(mulu & "\工程项目.ly", False, System.Text.Encoding.GetEncoding("GB2312"))

            '将文本写入文件
            TextLine2 = TextLine2 & xmmc

            objStreamWriter.WriteLine(TextLine2)
            objStreamWriter.Close()
            ' The saved file is read back, so the list box shows the names exactly as they were
            ' written, the new project included.
            Dim objStreamReader As New System.IO.StreamReader(mulu & "\工程项目.ly", System.Text.Encoding.GetEncoding("GB2312"))

            Dim zifu As String
            Do While objStreamReader.Peek() <> -1
                zifu = objStreamReader.ReadLine()
                Form2.ListBox1.Items.Add(zifu)
            Loop

            objStreamReader.Close()

            Form2.ListBox1.Text = ""
            bianji = False
            Form3.Show()
            Call Me.Hide()
        End If

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Form6.Show()
        Call Me.Hide()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CodeBase is a URI rather than a file path, so the Replace calls below turn its forward
        ' slashes into backslashes and remove the leading "file:\" that is left after that, giving
        ' a plain folder path.
        Dim exePath As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase
        mulu = System.IO.Path.Combine(IO.Path.GetDirectoryName(exePath), "工程项目")
        mulu = Replace(mulu, "/", "\")
        mulu = Replace(mulu, "file:\", "")
        mulu = Trim(mulu)

        jingdu = 1000
        Me.ProgressBar1.Visible = False
        ' Both the folder and the empty list file are created here, so the menu handlers can
        ' always open 工程项目.ly for reading.
        If System.IO.Directory.Exists(mulu) Then
        Else
            System.IO.Directory.CreateDirectory(mulu)
        End If
        If System.IO.File.Exists(mulu & "\工程项目.ly") Then
        Else
            Using myStream As System.IO.FileStream = New System.IO.FileStream(mulu & "\工程项目.ly", System.IO.FileMode.Create)
                Dim mysRead As System.IO.StreamReader = New System.IO.StreamReader(myStream)
                mysRead.Close()
            End Using
        End If
        ' Setting the text raises TextChanged when it differs from the current text, which clears
        ' and locks TextBox8 and TextBox9, and in the same way TextBox26 and TextBox27.
        ComboBox3.Text = "中心桩"
        ComboBox5.Text = "中心桩"
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        ' Checked unlocks TextBox1 to TextBox4 for editing. Unchecked makes them read-only again
        ' but keeps what they contain.
        If CheckBox1.Checked Then
            TextBox1.ReadOnly = False
            TextBox1.BackColor = Color.White
            TextBox2.ReadOnly = False
            TextBox2.BackColor = Color.White
            TextBox3.ReadOnly = False
            TextBox3.BackColor = Color.White
            TextBox4.ReadOnly = False
            TextBox4.BackColor = Color.White
        Else
            TextBox1.ReadOnly = True
            TextBox1.BackColor = Color.Silver
            TextBox2.ReadOnly = True
            TextBox2.BackColor = Color.Silver
            TextBox3.ReadOnly = True
            TextBox3.BackColor = Color.Silver
            TextBox4.ReadOnly = True
            TextBox4.BackColor = Color.Silver
        End If

    End Sub

    Private Sub ComboBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.TextChanged
        ' When the text is exactly "中心桩", TextBox8 and TextBox9 are emptied as well as locked. Any
        ' other text, even a typed variant, unlocks them and keeps their current contents.
        If ComboBox3.Text = "中心桩" Then
            TextBox8.Text = ""
            TextBox8.ReadOnly = True
            TextBox9.Text = ""
            TextBox9.ReadOnly = True
            TextBox8.BackColor = Color.Silver
            TextBox9.BackColor = Color.Silver
        Else
            TextBox8.ReadOnly = False
            TextBox9.ReadOnly = False
            TextBox8.BackColor = Color.White
            TextBox9.BackColor = Color.White
        End If

    End Sub

    Private Sub ComboBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.TextChanged
        If ComboBox5.Text = "中心桩" Then
            TextBox26.Text = ""
            TextBox26.ReadOnly = True
            TextBox27.Text = ""
            TextBox27.ReadOnly = True
            TextBox26.BackColor = Color.Silver
            TextBox27.BackColor = Color.Silver
        Else
            TextBox26.ReadOnly = False
            TextBox27.ReadOnly = False
            TextBox26.BackColor = Color.White
            TextBox27.BackColor = Color.White
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Val reads the leading number of the text and returns 0 for empty or non-numeric text, so
        ' a bad entry gives 0 rather than an error.
        dki = Val(TextBox7.Text)
        ' Or evaluates both sides, but Val of "" is 0 anyway, so an empty or non-numeric TextBox24
        ' gives buchang = 0.
        If TextBox24.Text = "" Or Val(TextBox24.Text) = 0 Then
            buchang = 0
        Else
            ' CInt rounds half to even, so "2.5" gives 2 and "3.5" gives 4.
            buchang = CInt(Val(TextBox24.Text))
        End If

        ' Both branches dispatch the same way. The only difference is that a non-zero buchang is
        ' first added to dki, so TextBox7 = "100" and TextBox24 = "20" give dki = 120 before the
        ' call.
        If buchang = 0 Then
            ' Nothing is computed unless dk is True. js2 runs only when xianxing is "jdf" and
            ' shuzul is 5, js for "jdf" with any other shuzul, and js3 for "xyf".
            If dk = True Then

                If xianxing = "jdf" Then
                    If shuzul = 5 Then
                        Call js2()
                    Else
                        Call js()
                    End If
                End If

                If xianxing = "xyf" Then
                    Call js3()
                End If
            End If
        Else
            dki = dki + buchang
            If dk = True Then

                If xianxing = "jdf" Then
                    If shuzul = 5 Then
                        Call js2()
                    Else
                        Call js()
                    End If
                End If

                If xianxing = "xyf" Then
                    Call js3()
                End If
            End If
        End If

    End Sub

End Class
