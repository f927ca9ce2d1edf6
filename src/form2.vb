Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Wraps the Unicode kernel32 INI functions; every INIRead overload passes Nothing or "" for the
''' arguments it lacks and calls the four-argument version.
''' </summary>
Public Class clsINI
    '读写INI文件
    Private Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) _
     As Integer

    Private Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) _
    As Integer

    ''' <summary>
    ''' 取INI文件中的键值
    ''' </summary>
    ''' <param name="INIpath">INI文件的路径</param>
    ''' <param name="sectionName">节段落名称</param>
    ''' <param name="keyName">键名</param>
    ''' <param name="defaultValue">默认串</param>
    ''' <returns>错误则返回""</returns>
    ''' <remarks>VB2005</remarks>
    Public Function INIRead(ByVal INIpath As String, ByVal sectionName As String, ByVal keyName As String, ByVal defaultValue As String) As String
        Dim strTemp As String
        Dim intTemp As Integer
        ' The 1024-space string is the buffer the API fills; the API returns how many characters
        ' it copied, not counting the terminating null.
        strTemp = Space$(1024)
        intTemp = GetPrivateProfileString(sectionName, keyName, defaultValue, strTemp, strTemp.Length, INIpath)
        ' A count of 0 means the key is missing and the default is empty, so "" is returned. For a
        ' stored value "abc" the count is 3 and Substring(0, 3) drops the padding; a missing key
        ' with default "x" gives 1 and "x".
        If intTemp > 0 Then
            Return strTemp.Substring(0, intTemp)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' 取INI文件中的键值
    ''' </summary>
    ''' <param name="INIpath">INI文件的路径</param>
    ''' <param name="sectionName">节段落名称</param>
    ''' <param name="keyName">键名</param>
    ''' <returns>错误则返回""</returns>
    Public Function INIRead(ByVal INIpath As String, ByVal sectionName As String, ByVal keyName As String) As String
        Return INIRead(INIpath, sectionName, keyName, "")
    End Function
    ''' <summary>
    ''' 取INI文件的节段段落名
    ''' </summary>
    ''' <param name="INIpath">INI文件的路径</param>
    ''' <param name="sectionName">节段落名称,为Nothing时读取所有的节段落名</param>
    ''' <returns>错误则返回""</returns>
    Public Function INIRead(ByVal INIpath As String, ByVal sectionName As String) As String
        ' With a Nothing key the API returns every key name in the section, separated by Chr(0),
        ' rather than one value.
        Return INIRead(INIpath, sectionName, Nothing, "")
    End Function
    ''' <summary>
    ''' 取INI文件的全部节段段落名
    ''' </summary>
    ''' <param name="INIpath">INI文件的路径</param>
    ''' <returns>错误则返回""</returns>
    Public Function INIRead(ByVal INIpath As String) As String
        ' With a Nothing section the API returns every section name in the file, separated by
        ' Chr(0).
        Return INIRead(INIpath, Nothing, Nothing, "")
    End Function

End Class
Public Class form2
    Dim AppPath As String
    Dim path As String
    Sub New()
        ' The path is set before InitializeComponent. It is the same test.ini next to the
        ' executable that password1 writes, so both forms share one stored password.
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
        ' Value starts as Nothing, and LSet pads it to 256 spaces to serve as the buffer the API
        ' writes into.
        Value = LSet(Value, 256)
        GetPrivateProfileString(Section, KeyName, lpDefault, Value, Len(Value), FileName)
        ' The API puts a Chr(0) after the text it copies, so keeping everything before the first
        ' Chr(0) yields just the value, or "" when the key is absent.
        GetINI = Microsoft.VisualBasic.Left(Value, InStr(Value, Chr(0)) - 1)
    End Function
    '写 ini文件
    Function WriteINI(ByVal Section As String, ByVal KeyName As String, ByVal lpString As String, ByVal FileName As String) As Long
        ' Passes the API result straight through: zero means the write failed and nonzero means it
        ' succeeded.
        WriteINI = WritePrivateProfileString(Section, KeyName, lpString, FileName)
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim savedPassword As String = GetINI("passwd", "pw", "", path)
        ' An empty stored password is always rejected, so this form cannot unlock anything until
        ' password1 has saved one.
        If savedPassword <> "" AndAlso TextBox1.Text = savedPassword Then
            ' Stops Form1's timer, restores its button caption to "启动" and makes TextBox2 editable
            ' again, then closes this dialog.
            Form1.Timer1.Enabled = False
            MsgBox("成功", MsgBoxStyle.MsgBoxRight, "杀手提示")
            Form1.Button1.Text = "启动"
            Form1.TextBox2.ReadOnly = False
            Me.Close()
        Else
            MsgBox("密码错误", MsgBoxStyle.Question, "密码错误")
        End If
    End Sub


    Private Sub form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps this dialog off the taskbar.
        ShowInTaskbar = False
    End Sub
End Class
