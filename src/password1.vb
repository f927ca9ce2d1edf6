''' <summary>
''' Sets the password on first use and checks it on later uses, storing it under key pw in section
''' passwd of test.ini next to the executable. On load, the form reads the value and chooses the
''' title and button caption from whether one exists. On each click it reads the value again: if
''' empty, it saves the typed text; otherwise it compares the text and opens yz1 on a match. form2
''' checks the same key.
''' </summary>
Public Class password1
    Dim AppPath As String
    Dim path As String
    Sub New()
        AppPath = Application.StartupPath '获取路径
        path = AppPath + "\test.ini"    '定义test.ini
        InitializeComponent()
    End Sub
    '模块声明
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    '读ini 文件
    Function GetINI(ByVal Section As String, ByVal KeyName As String, ByVal lpDefault As String, ByVal FileName As String) As String
        Dim Value As String
        Value = LSet(Value, 256)
        GetPrivateProfileString(Section, KeyName, lpDefault, Value, Len(Value), FileName)
        GetINI = Microsoft.VisualBasic.Left(Value, InStr(Value, Chr(0)) - 1)
    End Function
    '写 ini文件
    Function WriteINI(ByVal Section As String, ByVal KeyName As String, ByVal lpString As String, ByVal FileName As String) As Long
        WriteINI = WritePrivateProfileString(Section, KeyName, lpString, FileName)
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim savedPassword As String = GetINI("passwd", "pw", "", path)
        If savedPassword = "" Then
            ' Any text is saved as the new password, including an empty string; a zero result from
            ' the write aborts before the form closes.
            If WriteINI("passwd", "pw", TextBox1.Text, path) = 0 Then
                MsgBox("设置失败", MsgBoxStyle.Critical, "失败！")
                Exit Sub
            End If
            ' The form closes only after the confirmation box is dismissed with OK.
            If MsgBox("设置完成", MsgBoxStyle.OkOnly, "完成！") = MsgBoxResult.Ok Then
                Me.Close()
            End If
        ElseIf savedPassword <> "" Then
            If TextBox1.Text <> savedPassword Then
                MsgBox("密码错误", MsgBoxStyle.Question, "密码验证")
            Else
                ' Shows yz1 before closing this form.
                yz1.Show()
                Me.Close()

            End If

        End If


    End Sub

    Private Sub password1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowInTaskbar = False
        ' The password is read again here only to pick the title and button caption; the click
        ' handler reads it once more itself.
        Dim savedPassword As String = GetINI("passwd", "pw", "", path)
        If savedPassword = "" Then
            Me.Text = "未设置密码请设置密码"
        Else
            Me.Text = "已设置密码，请输入旧密码"
            Button1.Text = "验证"
        End If
    End Sub
End Class
