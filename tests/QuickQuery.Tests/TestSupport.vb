Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives the test an empty settings key and puts the key back as it was afterwards.
''' </summary>
Public Class AppRegistryScope
    Implements IDisposable

    Private _Saved As New Dictionary(Of String, Object)

    Public Sub New()
        Dim Key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Kernel.RegistryPath)
        For Each Name As String In Key.GetValueNames
            _Saved(Name) = Key.GetValue(Name)
        Next
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Kernel.RegistryPath, False)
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
        Info.RedirectStandardError = True
        Dim Script As Process = Process.Start(Info)
        Dim Output As String = Script.StandardOutput.ReadToEnd() & Script.StandardError.ReadToEnd()
        Script.WaitForExit()
        Assert.True(Script.ExitCode = 0, Output)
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
''' Answers the first window titled caption (or of that type name) that shows within the timeout, as a user would: with a
''' DialogResult, a file name typed into a file dialog, or the clicks of an action of its own.
''' </summary>
Public Class DialogAnswer
    Private _Worker As Thread
    Private _Shown As Boolean
    Public Message As String

    Public Sub New(ByVal caption As String, ByVal answer As DialogResult)
        Me.New(caption, Sub(dialog) dialog.DialogResult = answer)
    End Sub

    Public Sub New(ByVal caption As String, ByVal fileName As String)
        Me.New(caption, Sub(dialog) ChooseFile(dialog, fileName))
    End Sub

    Public Sub New(ByVal caption As String, ByVal act As Action(Of Form))
        _Worker = New Thread(Sub() Watch(caption, act))
        _Worker.IsBackground = True
        _Worker.Start()
    End Sub

    Private Sub Watch(ByVal caption As String, ByVal act As Action(Of Form))
        Dim Clock As Stopwatch = Stopwatch.StartNew
        While Clock.ElapsedMilliseconds < 15000
            For Each Shown As Form In Application.OpenForms.Cast(Of Form).ToArray
                If (Shown.Text = caption OrElse Shown.GetType().Name = caption) AndAlso Shown.Visible Then
                    _Shown = True
                    ' Mono's message box keeps its text in a private field.
                    Dim Field = Shown.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If Field IsNot Nothing Then Message = CStr(Field.GetValue(Shown))
                    Shown.BeginInvoke(New MethodInvoker(Sub() act(Shown)))
                    Return
                End If
            Next
            Thread.Sleep(50)
        End While
    End Sub

    Private Shared Sub ChooseFile(ByVal dialog As Form, ByVal fileName As String)
        Dim Controls = dialog.Controls.Cast(Of Control)()
        Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = fileName
        Controls.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
    End Sub

    Public Function WasShown() As Boolean
        _Worker.Join()
        Return _Shown
    End Function
End Class
