'共享的测试项目: 小数据经程序自己的新建项目 (a1_newproject, 一次 R 运行) 得 data.Rdata 与 data.dst,
'变量记录 (测试数据) 由程序写入 TESTPROJ.ini (saveproject), 再经 a1_openproject 打开, 与用户操作一样
Friend Module Project
    Public Const Name As String = "TESTPROJ"
    Public ReadOnly Vars As String() = {"ID", "AGE", "SEX", "GROUP", "SCORE", "CITY"}
    Public Dir As String
    Public Ini As String
    Private saved As Dictionary(Of String, Byte())

    '数据: 24 行; AGE 与 SCORE 连续, SEX 1/2, GROUP 1..3, CITY 文本
    Public Function DataText() As String
        Dim s As String = String.Join(vbTab, {"ID", "AGE", "SEX", "GROUP", "SCORE", "CITY"}) & vbCrLf
        For i As Integer = 1 To 24
            s &= String.Join(vbTab, {CStr(i), CStr(20 + i * 1.5), CStr(1 + i Mod 2), CStr(1 + i Mod 3), CStr(50 + (i * 7) Mod 23 + i / 10), "ABC".Substring(i Mod 3, 1)}) & vbCrLf
        Next
        Return s
    End Function

    '一条变量记录: 名称, 分类数 (0 = 连续), 取值, 类型, 注解, 取值注解 (以 Chr(0) 分隔, 取值以 Tab 分隔)
    Public Function Vtxt(name As String, ncat As Integer, codes As String, type As String, label As String, codelabels As String) As String
        Return String.Join(ChrW(0), {name, CStr(ncat), codes, type, label, codelabels})
    End Function

    Private Function Records() As String()
        Return {Vtxt("ID", 0, "", "(num)", "ID", ""),
                Vtxt("AGE", 0, "", "(num)", "Age in years", ""),
                Vtxt("SEX", 2, "1" & vbTab & "2", "(num)", "Sex", "Male" & vbTab & "Female"),
                Vtxt("GROUP", 3, "1" & vbTab & "2" & vbTab & "3", "(num)", "GROUP", "1" & vbTab & "2" & vbTab & "3"),
                Vtxt("SCORE", 0, "", "(num)", "Test score", ""),
                Vtxt("CITY", 3, "A" & vbTab & "B" & vbTab & "C", "$(char)", "CITY", "A" & vbTab & "B" & vbTab & "C")}
    End Function

    '新建项目 (a1_newproject): 填数据文件, 工作目录, 项目名, 按 "打开"; R 运行后 MainFrame 载入
    Public Sub NewProject(datafile As String, wkpath As String, projname As String)
        Run(Sub()
                Dim f = Forms.a1_newproject
                f.Show()
                f.txtssdname.Text = datafile
                f.txtwkpath.Text = wkpath
                f.txtprojname.Text = projname
                CallPriv(f, "btnopen_Click", Nothing, EventArgs.Empty)
            End Sub)
    End Sub

    '打开 (许可之后) 测试项目: 首次调用时建立 (一次 R 运行), 之后每次恢复其文件并重新打开, 各测试得到同样的项目
    Public Sub Open()
        Behind()
        If saved Is Nothing OrElse Not File.Exists(Ini) Then Make()
        For Each kv In saved
            File.WriteAllBytes(Path.Combine(Dir, kv.Key), kv.Value)
        Next
        File.Delete(Path.Combine(Dir, "_tmp.inm"))
        Run(Sub()
                Forms.a1_openproject.txtprojectname.Text = Ini
                Forms.a1_openproject.openProject()
            End Sub)
        Run(Sub()
                Assert.Equal(Name, Forms.a0.projname)
                Assert.Equal(Vars.Length, Forms.a0.nv)
                Assert.Equal(Vars, Enumerable.Range(1, Vars.Length).Select(Function(i) Forms.a0.vname(i)).ToArray())
            End Sub)
    End Sub

    Private Sub Make()
        Dir = NewDir("project")
        Ini = Path.Combine(Dir, Name & ".ini")
        File.WriteAllText(Path.Combine(Dir, "data.txt"), DataText())
        NewProject(Path.Combine(Dir, "data.txt"), Dir, Name)
        Assert.True(File.Exists(Path.Combine(Dir, "data.dst")), "the new project's R run wrote no data.dst")
        '.dst 无表头 (关键字是隐藏字符串), 故新项目 nv = 0; 变量记录作为测试数据放入, 由程序写 .ini
        Run(Sub()
                Dim recs = Records()
                Forms.a0.nv = recs.Length
                Forms.a0.nnv = recs.Length
                For i As Integer = 1 To recs.Length
                    Forms.a0.vtxt(i) = recs(i - 1)
                Next
                Forms.MainFrame.txtprojdesp.Text = "Project fixture"
                Forms.MainFrame.saveproject()
            End Sub)
        Assert.True(File.Exists(Ini), "saveproject wrote no .ini")
        saved = New Dictionary(Of String, Byte())
        For Each f As String In {Name & ".ini", "data.Rdata", "data.dst"}
            saved(f) = File.ReadAllBytes(Path.Combine(Dir, f))
        Next
    End Sub
End Module
