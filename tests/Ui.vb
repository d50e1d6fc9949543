Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Text
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on the one thread where the program's default forms live, and answers the
''' program's dialogs there as a user would: a MsgBox with 是 (its text kept in Messages), an
''' InputBox with the next of Replies, or Cancel when none is left.
''' </summary>
Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Replies As New Queue(Of String)
    Private ReadOnly Jobs As New BlockingCollection(Of Action)

    Sub New()
        Dim worker As New Thread(AddressOf Work) With {.IsBackground = True}
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
    End Sub

    ReadOnly Property Forms As 手测精灵.My.MyProject.MyForms
        Get
            Return 手测精灵.My.MyProject.Forms
        End Get
    End Property

    Private Sub Work()
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
        For Each job In Jobs.GetConsumingEnumerable()
            job()
        Next
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
            Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(dialog)))
                dialog.DialogResult = DialogResult.Yes
            ElseIf Replies.Count > 0 Then
                dialog.Controls.OfType(Of TextBox)().First().Text = Replies.Dequeue()
                dialog.DialogResult = DialogResult.OK
            Else
                dialog.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>Runs a test's body on the forms' thread, with Form1 started, and waits for it.</summary>
    Sub Run(body As Action)
        Dim fault As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        Jobs.Add(Sub()
                     Try
                         Messages.Clear()
                         Replies.Clear()
                         Forms.Form1.Show()
                         body()
                     Catch ex As Exception
                         fault = ex
                     End Try
                     done.Set()
                 End Sub)
        Assert.True(done.Wait(120000), "the test did not end")
        If fault IsNot Nothing Then ExceptionDispatchInfo.Capture(fault).Throw()
    End Sub

    ''' <summary>The path of one of a project's files, as the program names it.</summary>
    Function DataFile(project As String, name As String) As String
        Return Module1.mulu & "\" & project & "\" & name & ".ly"
    End Function

    Function ReadLines(project As String, name As String) As String()
        Return File.ReadAllLines(DataFile(project, name), Encoding.GetEncoding("GB2312"))
    End Function

    ''' <summary>
    ''' Writes a project's four files, its 平曲线 records given, and lists it, as 新建工程 and
    ''' Form4 leave them; then opens it through Form1's 打开工程 and Form2's 打开.
    ''' </summary>
    Sub OpenProject(project As String, ParamArray pingquxian() As String)
        Directory.CreateDirectory(Module1.mulu & "\" & project)
        Dim gb = Encoding.GetEncoding("GB2312")
        File.WriteAllLines(DataFile(project, "平曲线"), pingquxian, gb)
        File.WriteAllLines(DataFile(project, "竖曲线"), {"0,100,0", "200,104,6000", "400,102,5000", "600,104,0"}, gb)
        File.WriteAllLines(DataFile(project, "导线点"), {"D1,4900,4900", "D2,5000,4800"}, gb)
        File.WriteAllLines(DataFile(project, "水准点"), {"BM1,105"}, gb)
        Dim list = Module1.mulu & "\工程项目.ly"
        If Not File.ReadAllLines(list, gb).Contains(project) Then File.AppendAllText(list, project & vbLf, gb)
        OpenListed(project)
    End Sub

    ''' <summary>Gives a listed project these 竖曲线 records and opens it again.</summary>
    Sub Reopen(project As String, ParamArray shuquxian() As String)
        File.WriteAllLines(DataFile(project, "竖曲线"), shuquxian, Encoding.GetEncoding("GB2312"))
        OpenListed(project)
    End Sub

    Private Sub OpenListed(project As String)
        Forms.Form1.MenuItem5.PerformClick()
        Forms.Form2.ListBox1.SelectedItem = project
        Forms.Form2.Button1.PerformClick()
    End Sub

    ''' <summary>Picks station D1, backsight D2 and benchmark BM1, then 计算 on the station page.</summary>
    Sub SetUpStation(instrumentHeight As String)
        Dim f = Forms.Form1
        f.TabControl1.SelectedTab = f.TabPage1
        f.ComboBox1.SelectedItem = "D1"
        f.ComboBox2.SelectedItem = "D2"
        f.ComboBox4.SelectedItem = "BM1"
        f.TextBox19.Text = instrumentHeight
        f.TextBox20.Text = "0.2"
        f.Button1.PerformClick()
    End Sub

    ''' <summary>One stake on the stake-out page; side "" is 中心桩.</summary>
    Sub Stake(chainage As String, Optional side As String = "中心桩", Optional skew As String = "", Optional distance As String = "")
        Dim f = Forms.Form1
        f.TabControl1.SelectedTab = f.TabPage2
        f.ComboBox3.Text = side
        f.TextBox7.Text = chainage
        f.TextBox24.Text = ""
        f.TextBox8.Text = skew
        f.TextBox9.Text = distance
        f.Button2.PerformClick()
    End Sub

    Sub AssertNear(expected As Double, actual As String, Optional tolerance As Double = 0.0015)
        Assert.True(Math.Abs(expected - Val(actual)) <= tolerance, "expected " & expected & ", got " & actual)
    End Sub
End Module
