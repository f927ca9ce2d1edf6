Public Class PasswordTests
    Inherits FormsTest

    <Fact>
    Sub password1_saves_the_first_password_and_asks_for_it_from_another_working_folder()
        Dim form = Forms.password1
        form.Show()
        Assert.Equal("未设置密码请设置密码", form.Text)
        form.TextBox1.Text = "first"
        Assert.Equal("完成！", Click(form.Button1))
        Assert.True(form.IsDisposed)
        Assert.Equal("first", SavedPassword())

        Directory.SetCurrentDirectory(Path.GetTempPath())
        Forms.password1.Show()
        Assert.Equal("已设置密码，请输入旧密码", Forms.password1.Text)
    End Sub

    <Fact>
    Sub password1_opens_yz1_on_the_old_password_and_yz1_saves_the_new_one()
        SavePassword("old")
        Dim form = Forms.password1
        form.Show()
        Assert.Equal("已设置密码，请输入旧密码", form.Text)
        form.TextBox1.Text = "wrong"
        Assert.Equal("密码验证", Click(form.Button1))
        Assert.False(Application.OpenForms.OfType(Of yz1)().Any())
        Assert.Equal("old", SavedPassword())

        form.TextBox1.Text = "old"
        Assert.Null(Click(form.Button1))
        Assert.True(form.IsDisposed)
        Dim change = Application.OpenForms.OfType(Of yz1)().Single()
        change.TextBox1.Text = "new"
        Assert.Equal("完成！", Click(change.Button1))
        Assert.True(change.IsDisposed)

        Dim stopper = OpenStopWindow()
        stopper.TextBox1.Text = "old"
        Assert.Equal("密码错误", Click(stopper.Button1))
        stopper.TextBox1.Text = "new"
        Assert.Equal("杀手提示", Click(stopper.Button1))
    End Sub

    <Fact>
    Sub clsINI_reads_a_key_of_a_section_or_the_default()
        Dim file = Path.Combine(Folder, "two.ini")
        System.IO.File.WriteAllText(file, "[one]" & vbLf & "key=first" & vbLf & "[two]" & vbLf & "key=second" & vbLf)
        Dim ini As New clsINI()
        Assert.Equal("second", ini.INIRead(file, "two", "key", "none"))
        Assert.Equal("none", ini.INIRead(file, "two", "missing", "none"))
    End Sub
End Class
