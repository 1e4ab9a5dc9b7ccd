Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Puts the program's settings key back as it was before the test.
''' </summary>
Public Class AppRegistryScope
    Implements IDisposable

    Private _Saved As New Dictionary(Of String, Object)

    Public Sub New()
        Dim Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Kernel.RegistryPath)
        For Each Name As String In Key.GetValueNames
            _Saved(Name) = Key.GetValue(Name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Kernel.RegistryPath, False)
        Dim Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Kernel.RegistryPath)
        For Each Pair In _Saved
            Key.SetValue(Pair.Key, Pair.Value)
        Next
    End Sub
End Class

Public Module Sample
    Public Const DSN As String = "QuickQueryTest"

    Public Function RepoRoot() As String
        Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(Folder, "stubs", "odbc-admin.sh"))
            Folder = Path.GetDirectoryName(Folder.TrimEnd("/"c))
        End While
        Return Folder
    End Function

    ''' <summary>
    ''' Runs stubs/odbc-admin.sh for the test DSN on a new database file.
    ''' </summary>
    Public Function FreshSource() As OdbcDB
        Dim Info As New ProcessStartInfo("bash", """" & Path.Combine(RepoRoot(), "stubs", "odbc-admin.sh") & """ " & DSN & " " & Path.Combine(Path.GetTempPath(), "quickquery-test.db"))
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Dim Script As Process = Process.Start(Info)
        Script.StandardOutput.ReadToEnd()
        Script.WaitForExit()
        Assert.Equal(0, Script.ExitCode)
        Return New OdbcDB(DSN)
    End Function

    Public Sub PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 15000)
        Dim Clock As Stopwatch = Stopwatch.StartNew
        While Not condition() AndAlso Clock.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(condition(), "timed out")
    End Sub
End Module

''' <summary>
''' Answers the first window titled caption that shows within the timeout, as a user's click would.
''' </summary>
Public Class DialogAnswer
    Private _Worker As Thread
    Private _Shown As Boolean
    Public Message As String

    Public Sub New(ByVal caption As String, ByVal answer As DialogResult)
        _Worker = New Thread(Sub() Watch(caption, answer))
        _Worker.IsBackground = True
        _Worker.Start()
    End Sub

    Private Sub Watch(ByVal caption As String, ByVal answer As DialogResult)
        Dim Clock As Stopwatch = Stopwatch.StartNew
        While Clock.ElapsedMilliseconds < 15000
            For Each Shown As Form In Application.OpenForms.Cast(Of Form).ToArray
                If Shown.Text = caption AndAlso Shown.Visible Then
                    _Shown = True
                    ' Mono's message box keeps its text in a private field.
                    Dim Field = Shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If Field IsNot Nothing Then Message = CStr(Field.GetValue(Shown))
                    Shown.BeginInvoke(New MethodInvoker(Sub() Shown.DialogResult = answer))
                    Return
                End If
            Next
            Thread.Sleep(50)
        End While
    End Sub

    Public Function WasShown() As Boolean
        _Worker.Join()
        Return _Shown
    End Function
End Class
