<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FormTests
    Inherits FormsTest

    <Fact>
    Sub Form1_kills_the_named_processes_until_form2_stops_it()
        Dim victim = Path.Combine(Folder, "wa1victim")
        File.Copy("/bin/sleep", victim)
        Dim processes = Enumerable.Range(0, 2).Select(Function(i) Process.Start(New ProcessStartInfo(victim, "60") With {.UseShellExecute = False})).ToList()
        Try
            Dim main = Forms.Form1
            main.Show()
            main.TextBox2.Text = "wa1victim"
            main.Button1.PerformClick()
            Assert.Equal("停止", main.Button1.Text)
            Assert.True(main.TextBox2.ReadOnly)
            Assert.True(RunUntil(Function() processes.All(Function(p) p.HasExited)))

            main.Button1.PerformClick()
            Assert.True(Application.OpenForms.OfType(Of form2)().Any())
            Assert.True(main.Timer1.Enabled)
        Finally
            processes.Where(Function(p) Not p.HasExited).ToList().ForEach(Sub(p) p.Kill())
        End Try
    End Sub

    <Fact>
    Sub form2_stops_Form1_on_the_saved_password()
        SavePassword("right")
        Dim stopper = OpenStopWindow()
        stopper.TextBox1.Text = "right"
        Assert.Equal("杀手提示", Click(stopper.Button1))
        Assert.False(Forms.Form1.Timer1.Enabled)
        Assert.Equal("启动", Forms.Form1.Button1.Text)
        Assert.False(Forms.Form1.TextBox2.ReadOnly)
        Assert.True(stopper.IsDisposed)
    End Sub

    <Fact>
    Sub form2_refuses_a_wrong_password_and_any_while_none_is_saved()
        Dim stopper = OpenStopWindow()
        stopper.TextBox1.Text = ""
        Assert.Equal("密码错误", Click(stopper.Button1))
        SavePassword("right")
        stopper.TextBox1.Text = "wrong"
        Assert.Equal("密码错误", Click(stopper.Button1))
        Assert.True(Forms.Form1.Timer1.Enabled)
        Assert.Equal("停止", Forms.Form1.Button1.Text)
        Assert.False(stopper.IsDisposed)
    End Sub
End Class
