''' <summary>
''' Tests Regedit.Form1 by showing it, clicking its buttons and checking the results against
''' WFClass.Regedit: first the labels, then the serial boxes after a decode with Key, then the
''' export file beside the application.
''' </summary>
Public Class FormTests
    ''' <summary>
    ''' RegeditTests reuses this key, so the Encode and Decode checks there use the same key the
    ''' form's boxes are decoded with here.
    ''' </summary>
    Friend Const Key As String = "!@#$%^&*()_+|~QWERTY?<>"":}"

    Private Shared Function Control(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls(name)
    End Function

    ''' <summary>
    ''' Boxes are read in this order, and the export is expected to join them with dashes in the
    ''' same order.
    ''' </summary>
    Private Shared Function Boxes(ByVal form As Form) As String()
        Return {Control(form, "textBox1").Text, Control(form, "textBox4").Text, Control(form, "textBox5").Text}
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

    <Fact>
    Public Sub GetSerialFillsBoxesWithEncodedMac()
        Using form As New Regedit.Form1()
            form.Show()
            DirectCast(Control(form, "button2"), Button).PerformClick()
            Dim parts As String() = Boxes(form)
            ' The lengths total 38 hex digits, which fits a two-digit seed plus two digits for
            ' each of the 18 characters that Encrypt gives for a MAC.
            Assert.Equal({12, 9, 17}, parts.Select(Function(p) p.Length))
            Assert.Matches("^[0-9A-F]+$", String.Concat(parts))
            Dim reg As New WFClass.Regedit()
            Assert.Equal(reg.GetSysManagementSerialNumber(), reg.DeEncrypt(reg.Decode(String.Concat(parts), Key)))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesDashedCodeBesideApp()
        ' Beside the running program: App.exe when started, the test host here.
        Dim path As String = IO.Path.Combine(Application.StartupPath, "SerialNumber.txt")
        ' Clears any file left by an earlier run so the empty-box check cannot pass on stale
        ' output.
        IO.File.Delete(path)
        Using form As New Regedit.Form1()
            form.Show()
            Dim closed As Boolean = False
            ' Each click that opens another window would block PerformClick, so this timer closes
            ' every form but the main one.
            Using closer As New Timer() With {.Interval = 500}
                AddHandler closer.Tick, Sub()
                                            ' ToList copies the open forms first, because closing
                                            ' a form changes OpenForms during the loop.
                                            For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                If open IsNot form Then open.Close() : closed = True
                                            Next
                                        End Sub
                closer.Start()
                ' Empty boxes export nothing.
                DirectCast(Control(form, "button6"), Button).PerformClick()
                Assert.False(IO.File.Exists(path))
                DirectCast(Control(form, "button2"), Button).PerformClick()
                DirectCast(Control(form, "button6"), Button).PerformClick()
            End Using
            ' Proves at least one click opened another window that the timer had to close.
            Assert.True(closed)
            Assert.Equal(String.Join("-", Boxes(form)), IO.File.ReadAllText(path))
            IO.File.Delete(path)
        End Using
    End Sub
End Class
