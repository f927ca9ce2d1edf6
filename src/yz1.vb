Public Class yz1
    Dim path As String = Application.StartupPath + "\test.ini"    '定义test.ini
    '模块声明
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    '保存新密码
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If WritePrivateProfileString("passwd", "pw", TextBox1.Text, path) = 0 Then
            MsgBox("设置失败", MsgBoxStyle.Critical, "失败！")
            Exit Sub
        End If
        MsgBox("设置完成", MsgBoxStyle.OkOnly, "完成！")
        Me.Close()
    End Sub
End Class
