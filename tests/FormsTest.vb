Imports System.Threading

''' <summary>
''' Runs the forms as the program joins them: My's default instances, and test.ini in the program's
''' folder, which each test empties. The working folder is a new folder of each test's own.
''' </summary>
Public MustInherit Class FormsTest
    Implements IDisposable

    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly oldFolder As String = Directory.GetCurrentDirectory()
    Protected Shared ReadOnly Ini As String = Path.Combine(Application.StartupPath, "test.ini")

    Sub New()
        File.Delete(Ini)
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
    End Sub

    Friend Shared ReadOnly Property Forms As My.MyProject.MyForms
        Get
            Return My.MyProject.Forms
        End Get
    End Property

    Protected Sub SavePassword(ByVal password As String)
        File.WriteAllText(Ini, "[passwd]" & vbLf & "pw=" & password & vbLf)
    End Sub

    Protected Function SavedPassword() As String
        Return New clsINI().INIRead(Ini, "passwd", "pw")
    End Function

    ''' <summary>Clicks the button, answers the message box it shows, and returns the box's caption (Nothing when none).</summary>
    Protected Shared Function Click(ByVal button As Button) As String
        Dim caption As String = Nothing
        Dim answer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler answer.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box IsNot Nothing Then
                    answer.Stop()
                    caption = box.Text
                    box.Controls.OfType(Of Button)().First().PerformClick()
                End If
            End Sub
        answer.Start()
        button.PerformClick()
        answer.Dispose()
        Return caption
    End Function

    ''' <summary>Lets the forms run until done holds, for ten seconds at most.</summary>
    Protected Shared Function RunUntil(ByVal done As Func(Of Boolean)) As Boolean
        Dim last = DateTime.Now.AddSeconds(10)
        While Not done() AndAlso DateTime.Now < last
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return done()
    End Function

    ''' <summary>Starts Form1's killer on a name that no process has, and asks to stop it.</summary>
    Protected Shared Function OpenStopWindow() As form2
        Forms.Form1.Show()
        Forms.Form1.TextBox2.Text = "wa1-no-process"
        Forms.Form1.Button1.PerformClick()
        Forms.Form1.Button1.PerformClick()
        Return Application.OpenForms.OfType(Of form2)().Single()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Directory.SetCurrentDirectory(oldFolder)
        Directory.Delete(Folder, True)
        File.Delete(Ini)
    End Sub
End Class
