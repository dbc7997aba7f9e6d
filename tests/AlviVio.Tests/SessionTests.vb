'许可之后: 开始运行, 菜单, R 的运行, 会话检查与退出
<Collection("ui")>
Public Class SessionTests

    <Fact>
    Public Sub StartButtonShowsMainFrameWithTheServiceMenusAndLibrary()
        Behind()
        Run(Sub()
                Dim menus = GetField(Forms.MainFrame, "menuObj")
                Assert.Equal("项目", menus(0).Text)
                Assert.Equal("S_Me_openproject", menus(0).DropDownItems(1).Name)
                Assert.Equal("工具", menus(3).Text)
                Assert.Contains("p=page0", Forms.MainFrame.wb.Url.ToString)
                Assert.Contains("recodevar", Forms.all_Rfunction.recodevar.Text)
                Assert.Contains("xxPROJNAMExx", Forms.all_Rfunction.projHTML.DocumentText)
                Assert.True(Forms.a0.wrtRfunc)
            End Sub)
    End Sub
End Class
