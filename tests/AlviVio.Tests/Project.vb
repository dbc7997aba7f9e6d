'共享的测试项目: 小数据 (带变量注解与取值注解的 data.Rdata) 经程序自己的新建项目 (a1_newproject, 一次 R 运行) 得 data.dst,
'变量由 a0.Readdst 从 .dst 读入, 程序写 TESTPROJ.ini (saveproject), 再经 a1_openproject 打开, 与用户操作一样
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
        Rscript("d <- read.delim('" & Dir & "/data.txt'); attr(d$AGE, 'label') <- 'Age in years'; attr(d$SEX, 'label') <- 'Sex'; " &
                "attr(d$SEX, 'labels') <- c(Male = 1, Female = 2); attr(d$SCORE, 'label') <- 'Test score'; save(d, file = '" & Dir & "/data.Rdata')")
        NewProject(Path.Combine(Dir, "data.Rdata"), Dir, Name)
        Assert.True(File.Exists(Path.Combine(Dir, "data.dst")), "the new project's R run wrote no data.dst")
        Run(Sub()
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
