Imports System.Text

''' <summary>Start, 新建工程, 打开工程, 退出.</summary>
Public Class StartTests

    ''' <summary>
    ''' Close disposes the default Form1, so the next Show builds a fresh instance whose start-up
    ''' must rebuild the deleted data folder and its project list.
    ''' </summary>
    <Fact>
    Sub Start_creates_the_data_folder_and_the_project_list()
        Run(Sub()
                Forms.Form1.Close()
                Directory.Delete(Module1.mulu, True)
                Forms.Form1.Show()
                Assert.True(File.Exists(Module1.mulu & "\工程项目.ly"))
            End Sub)
    End Sub

    <Fact>
    Sub New_project_makes_four_empty_files_lists_it_once_and_opens_Form3()
        Run(Sub()
                ' Ticks keep the name new each run, because the project list persists between
                ' runs.
                Dim name = "新建x" & DateTime.Now.Ticks
                ' The Ui timer types this queued reply into the InputBox that 新建工程 opens.
                Replies.Enqueue(name)
                Forms.Form1.MenuItem4.PerformClick()
                For Each wenjian In {"平曲线", "竖曲线", "导线点", "水准点"}
                    Assert.Equal(0, New FileInfo(DataFile(name, wenjian)).Length)
                Next
                Assert.True(Forms.Form3.Visible)
                Assert.Contains(name, Forms.Form2.ListBox1.Items.Cast(Of String)())

                ' The same name upper-cased with a trailing space must also count as existing,
                ' each refusal showing one message.
                For Each same In {name, name.ToUpper() & " "}
                    Replies.Enqueue(same)
                    Forms.Form1.MenuItem4.PerformClick()
                Next
                Assert.Equal({"文件已存在！", "文件已存在！"}, Messages)
                Dim list = File.ReadAllLines(Module1.mulu & "\工程项目.ly", Encoding.GetEncoding("GB2312"))
                ' Exactly one list line matches after trimming trailing spaces and ignoring case,
                ' so neither retry added a line.
                Assert.Single(list.Where(Function(line) RTrim(line).ToUpper() = name.ToUpper()))
                Forms.Form3.Hide()
            End Sub)
    End Sub

    <Fact>
    Sub Open_project_lists_the_projects_in_Form2_and_needs_a_choice()
        Run(Sub()
                OpenProject("列表", "0,1000,1000,1300,1400")
                Forms.Form1.MenuItem5.PerformClick()
                Dim list = File.ReadAllLines(Module1.mulu & "\工程项目.ly", Encoding.GetEncoding("GB2312"))
                Assert.Equal(list, Forms.Form2.ListBox1.Items.Cast(Of String)())
                Assert.True(Forms.Form2.Visible)
                Assert.False(Forms.Form1.Visible)

                ' With no selection, neither Button1 nor Button2 may leave Form2; only Button3
                ' returns to Form1.
                Forms.Form2.ListBox1.SelectedIndex = -1
                Forms.Form2.Button1.PerformClick()
                Forms.Form2.Button2.PerformClick()
                Assert.True(Forms.Form2.Visible)
                Forms.Form2.Button3.PerformClick()
                Assert.True(Forms.Form1.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub Exit_closes_Form1()
        Run(Sub()
                ' Kept in a local, since after closing, Forms.Form1 would return a new instance.
                Dim form1 = Forms.Form1
                form1.MenuItem10.PerformClick()
                Assert.True(form1.IsDisposed)
            End Sub)
    End Sub
End Class
