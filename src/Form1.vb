Public Class Form1
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Timer1.Enabled Then
            form2.Show()
        Else
            Timer1.Enabled = True
            Button1.Text = "停止"
            TextBox2.ReadOnly = True
        End If
    End Sub

    '每次计时结束杀掉该名称的全部进程
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        For Each p As Process In Process.GetProcessesByName(TextBox2.Text)
            p.Kill()
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        password1.Show()
    End Sub
End Class
