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

    ''' <summary>
    ''' Makes the main window as Kernel.Main does and shows it.
    ''' </summary>
    Public Function OpenMainWindow() As fmdiMain
        Kernel.MainForm = New fmdiMain
        Kernel.MainForm.Show()
        Return Kernel.MainForm
    End Function

    ''' <summary>
    ''' Opens a query window on source inside a new main window, as fOpenDB does.
    ''' </summary>
    Public Function OpenQueryWindow(ByVal source As OdbcDB) As fQueryWindow
        source.CatchExceptions = True
        Dim Window As New fQueryWindow(source, DSN)
        Window.MdiParent = OpenMainWindow()
        Window.Show()
        Application.DoEvents()
        Return Window
    End Function

    ''' <summary>
    ''' Clicks a toolbar button as the mouse does, through the toolbar's own ButtonClick event.
    ''' </summary>
    Public Sub ClickButton(ByVal button As ToolBarButton)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button.Parent, New Object() {New ToolBarButtonClickEventArgs(button)})
    End Sub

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

    Public ReadOnly Property Done() As Boolean
        Get
            Return Not _Worker.IsAlive
        End Get
    End Property

    Public Function WasShown() As Boolean
        _Worker.Join()
        Return _Shown
    End Function
End Class

''' <summary>
''' Takes one message on 127.0.0.1 port 25, where the hosts file points mail.errorreports.example,
''' answering as an SMTP server does.
''' </summary>
Public Class MailCatcher
    Implements IDisposable

    Private _Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 25)
    Private _Worker As Thread
    Private _Message As String

    Public Sub New()
        _Listener.Server.SetSocketOption(Net.Sockets.SocketOptionLevel.Socket, Net.Sockets.SocketOptionName.ReuseAddress, True)
        _Listener.Start()
        _Worker = New Thread(AddressOf Serve)
        _Worker.IsBackground = True
        _Worker.Start()
    End Sub

    Private Sub Serve()
        Try
            Using Client As Net.Sockets.TcpClient = _Listener.AcceptTcpClient()
                Dim Reader As New StreamReader(Client.GetStream())
                Dim Writer As New StreamWriter(Client.GetStream())
                Dim Data As New Text.StringBuilder
                Dim InData As Boolean
                Writer.NewLine = vbCrLf
                Writer.AutoFlush = True
                Writer.WriteLine("220 localhost")
                Do
                    Dim Line As String = Reader.ReadLine()
                    If Line Is Nothing Then Exit Do
                    If InData AndAlso Line = "." Then
                        InData = False
                        _Message = Data.ToString
                        Writer.WriteLine("250 OK")
                    ElseIf InData Then
                        Data.Append(Line).Append(vbCrLf)
                    ElseIf Line.StartsWith("DATA") Then
                        InData = True
                        Writer.WriteLine("354 End with .")
                    ElseIf Line.StartsWith("QUIT") Then
                        Writer.WriteLine("221 Bye")
                        Exit Do
                    Else
                        Writer.WriteLine("250 OK")
                    End If
                Loop
            End Using
        Catch ex As Net.Sockets.SocketException
            ' Stopped before a message came.
        End Try
    End Sub

    ''' <summary>
    ''' The message's headers and its body, decoded when it was sent as base64; Nothing when no
    ''' message came within the timeout.
    ''' </summary>
    Public Function WaitForMessage(ByVal timeoutMs As Integer) As String
        _Worker.Join(timeoutMs)
        If _Message Is Nothing Then Return Nothing
        Dim Parts() As String = _Message.Split(New String() {vbCrLf & vbCrLf}, 2, StringSplitOptions.None)
        If Parts.Length = 2 AndAlso Parts(0).Contains("Content-Transfer-Encoding: base64") Then
            Return Parts(0) & vbCrLf & vbCrLf & Text.Encoding.UTF8.GetString(Convert.FromBase64String(Parts(1).Replace(vbCrLf, "")))
        End If
        Return _Message
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Stop()
    End Sub
End Class
