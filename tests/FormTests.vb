Public Class FormTests
    Private Shared Function Control(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls(name)
    End Function

    <Fact>
    Public Sub WindowStartsWithTitleIconAndButtons()
        Using form As New Regedit.Form1()
            form.Show()
            Assert.Equal("JLK硬件序列号获取工具", form.Text)
            Assert.NotNull(form.Icon)
            Assert.Equal("获取本机序列号", Control(form, "button2").Text)
            Assert.Equal("导出硬件序列号", Control(form, "button6").Text)
        End Using
    End Sub
End Class
