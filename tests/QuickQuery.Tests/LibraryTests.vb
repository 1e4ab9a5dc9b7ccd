Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports WelmeRo.ExceptionHandling
Imports WelmeRo.Tools

''' <summary>
''' The public calls of the WelmeRo library and the error report, run on this machine.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' All test keys sit under one root, so Finally can delete each hive's tree with one call.
    ''' </summary>
    Private Const TestKey As String = "Software\QuickQueryTests\Registry"

    <Fact>
    Public Sub RegistryKeepsValuesAndListsInBothHives()
        Try
            ' SetUserRegPath creates the whole path, including TestKey, which the values below are
            ' written into.
            Registry.SetUserRegPath(TestKey & "\Child")
            Registry.SetUserRegValue(TestKey, "Width", 640)
            Registry.SetUserRegValue(TestKey, "Name", "Ann")
            Assert.True(Registry.CheckUserPath(TestKey))
            ' A missing value name gives back the default passed in.
            Assert.Equal(640, Registry.GetUserRegValue(TestKey, "Width", 0))
            Assert.Equal("none", Registry.GetUserRegValue(TestKey, "Missing", "none"))
            ' The key list holds value names; it is sorted because the order is not assumed.
            Assert.Equal(New String() {"Name", "Width"}, Registry.GetUserRegKeyList(TestKey).OrderBy(Function(n) n).ToArray())
            ' The folder list holds subkey names, lowercased because the case they return in is
            ' not assumed.
            Assert.Equal(New String() {"child"}, Registry.GetUserRegFolderList(TestKey).Select(Function(n) n.ToLower()).ToArray())
            ' A path that does not exist gives Nothing rather than an empty list.
            Assert.Null(Registry.GetUserRegKeyList(TestKey & "\Nowhere"))

            Registry.SetMachineRegPath(TestKey & "\Child")
            Registry.SetMachineRegValue(TestKey, "Driver", "SQLite3")
            Assert.True(Registry.CheckMachinePath(TestKey))
            Assert.Equal("SQLite3", Registry.GetMachineRegValue(TestKey, "Driver", ""))
            Assert.Equal(New String() {"Driver"}, Registry.GetMachineRegKeyList(TestKey))
            Assert.Equal(1, Registry.GetMachineRegFolderList(TestKey).Length)
            Assert.False(Registry.CheckMachinePath(TestKey & "\Nowhere"))
            ' A user with no rights to the machine hive gets the default for a missing path, not
            ' an error.
            Assert.Equal("none", ReadMachineValueAsNobody(TestKey & "\Nowhere"))
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\QuickQueryTests", False)
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\QuickQueryTests", False)
        End Try
    End Sub

    ''' <summary>
    ''' A user without rights to the machine hive reads a value under a missing path, in a csharp
    ''' process of its own.
    ''' </summary>
    Private Function ReadMachineValueAsNobody(ByVal hivePath As String) As String
        ' A folder of its own per run keeps the copied library from clashing with another run.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "quickquery-nobody-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        ' The library is copied to the temp folder, where the other user can read it.
        File.Copy(GetType(Registry).Assembly.Location, Path.Combine(Folder, "WelmeRo.dll"))
        ' The one-line script prints what GetMachineRegValue returns for the path with "none" as
        ' its default; the quotes are escaped for both the shell and the script.
        Dim Script As String = "Console.WriteLine(WelmeRo.Tools.Registry.GetMachineRegValue(@\""" & hivePath & "\"", \""Driver\"", \""none\""));"
        ' su runs the script as nobody, through a shell with HOME set to /tmp, and csharp
        ' evaluates it with the copied library referenced.
        Dim Info As New ProcessStartInfo("su", "nobody -s /bin/sh -c 'HOME=/tmp csharp -r:" & Folder & "/WelmeRo.dll -e """ & Script & """'")
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Info.RedirectStandardError = True
        Using Reader As Process = Process.Start(Info)
            ' Both streams are read and joined, so an error message would appear in the compared
            ' output instead of "none".
            Dim Output As String = Reader.StandardOutput.ReadToEnd() & Reader.StandardError.ReadToEnd()
            Reader.WaitForExit()
            Return Output.Trim()
        End Using
    End Function

    <Fact>
    Public Sub ArrayMergeAndResizeArray()
        ' ArrayMerge appends the second array after the first.
        Assert.Equal(New String() {"a", "b", "c"}, Interaction.ArrayMerge(New String() {"a", "b"}, New String() {"c"}))
        ' Arrays with different element types throw a plain Exception with this message.
        Dim Mismatch = Assert.Throws(Of Exception)(Function() Interaction.ArrayMerge(New String() {"a"}, New Object() {1}))
        Assert.Equal("Both array element types must be consistent.", Mismatch.Message)
        ' ResizeArray grows at the end by default, and the new slot is Nothing.
        Assert.Equal(New String() {"a", "b", Nothing}, Interaction.ResizeArray(New String() {"a", "b"}, 3))
        ' With False the old items move to the end and zeros fill the front: {7, 8} grown to 4
        ' gives {0, 0, 7, 8}.
        Assert.Equal(New Byte() {0, 0, 7, 8}, Interaction.ResizeArray(New Byte() {7, 8}, 4, False))
    End Sub

    <Fact>
    Public Sub CheckPrevAppInstanceCountsProcessesOfTheSameName()
        ' Under Mono other copies of a Mono program are listed as "mono-sgen", so the test host
        ' sees only itself; two copies of a native program are seen.
        Assert.False(Interaction.CheckPrevAppInstance())
        Dim First As Process = Process.Start("sleep", "30")
        Dim Second As Process = Process.Start("sleep", "30")
        Try
            ' Two copies of the same native program run, so a check made for First sees Second
            ' under the same name and returns True.
            Assert.True(Interaction.CheckPrevAppInstance(First))
        Finally
            ' Both are killed in Finally so they do not outlive the test.
            First.Kill()
            Second.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub ClipboardSetsGetsAndClearsText()
        WelmeRo.Tools.Clipboard.SetClipboardText("SELECT 1")
        Assert.Equal("SELECT 1", WelmeRo.Tools.Clipboard.GetClipboardText())
        WelmeRo.Tools.Clipboard.ClearClipboard()
        ' After ClearClipboard the clipboard holds no text, and GetClipboardText gives Nothing.
        Assert.Null(WelmeRo.Tools.Clipboard.GetClipboardText())
    End Sub

    <Fact>
    Public Sub ResourcesComeFromTheAssemblyHandedIn()
        Dim Program As Reflection.Assembly = GetType(Kernel).Assembly
        ' Embedded resource names are qualified with the root namespace of the assembly passed in.
        Assert.Contains("MainEXE.QueryAnimation.gif", ResourceHandling.GetEmbeddedResourceList(Program))
        ' Images and icons are read from whichever assembly is handed in, here the program and
        ' then the test assembly.
        Assert.Equal(16, ResourceHandling.GetResourceImage("MainEXE.ExportingAnimation.gif", Program).Width)
        Dim Own As Reflection.Assembly = GetType(LibraryTests).Assembly
        Assert.Equal(16, ResourceHandling.GetResourceIcon("QuickQuery.Tests.blank.ico", Own).Width)
        Dim Sound() As Byte = ResourceHandling.GetResourceSound("QuickQuery.Tests.chime.wav", Own)
        ' The length and the "RIFF" header show the sound's bytes come back unchanged.
        Assert.Equal(444, Sound.Length)
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(Sound, 0, 4))
    End Sub

    <Fact>
    Public Sub MapToRawUrlGivesRelativeAndAbsoluteUrlsInARealHost()
        ' The example site served by Debian's fastcgi-mono-server4 behind nginx, on loopback.
        Dim Site As String = Path.Combine(Path.GetTempPath(), "quickquery-site-" & Guid.NewGuid.ToString("N"))
        Dim Example As String = Path.Combine(Sample.RepoRoot(), "examples", "WebTools")
        Directory.CreateDirectory(Path.Combine(Site, "images"))
        Directory.CreateDirectory(Path.Combine(Site, "bin"))
        Directory.CreateDirectory(Path.Combine(Site, "nginx", "tmp"))
        File.Copy(Path.Combine(Example, "Default.aspx"), Path.Combine(Site, "Default.aspx"))
        File.Copy(Path.Combine(Example, "images", "logo.gif"), Path.Combine(Site, "images", "logo.gif"))
        ' The library goes in the site's bin folder, from which the site loads it.
        File.Copy(GetType(WebTools).Assembly.Location, Path.Combine(Site, "bin", "WelmeRo.dll"))
        ' The FastCGI server hosts the site on a local TCP port, and the front web server started
        ' next forwards requests to it.
        Dim Server As Process = Process.Start("fastcgi-mono-server4", "/applications=/:" & Site & "/ /socket=tcp:127.0.0.1:9123")
        Dim Front As Process = Process.Start("nginx", "-p " & Path.Combine(Site, "nginx") & " -c " & Path.Combine(Example, "nginx.conf"))
        Try
            Dim Page As String = Nothing
            Dim Clock As Stopwatch = Stopwatch.StartNew
            ' The servers take time to start, so the request is retried every half second for up
            ' to 30 seconds.
            While Page Is Nothing AndAlso Clock.ElapsedMilliseconds < 30000
                Try
                    Page = New WebClient().DownloadString("http://127.0.0.1:8089/Default.aspx")
                Catch ex As WebException
                    ' A WebException means the site is not answering yet, so the loop waits and
                    ' tries again.
                    Threading.Thread.Sleep(500)
                End Try
            End While
            ' The relative form keeps the leading tilde; the absolute form adds the scheme, host
            ' and port of the request.
            Assert.Contains("<p id=""relative"">~/images/logo.gif</p>", Page)
            Assert.Contains("<p id=""absolute"">http://127.0.0.1:8089/images/logo.gif</p>", Page)
        Finally
            ' Both servers are killed in Finally so they do not outlive the test.
            Front.Kill()
            Server.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Each call builds a new logger with the same fixed fields, so each report has the same text.
    ''' </summary>
    Private Function Logger() As ErrorLogger
        Dim Report As New ErrorLogger
        Report.AssemblyName = "MainEXE"
        Report.AssemblyVersion = "2.0.0"
        Report.Name = "Ann Smith"
        Report.CompanyName = "Smith Ltd"
        Report.ProductID = "1234"
        Report.ProductName = "QuickQueryTests"
        Report.Cause = "Something broke."
        Report.StackTrace = "at Somewhere()"
        Return Report
    End Function

    <Fact>
    Public Sub BuildMessageAndAppendToLogFile()
        Dim Message As String = Logger().BuildMessage()
        ' Each field line is indented three spaces and ends with CRLF.
        Assert.Contains("   Assembly Name: MainEXE" & vbCrLf, Message)
        ' ProductID is written under the label "Serial Number".
        Assert.Contains("   Name: Ann Smith" & vbCrLf & "   Company Name: Smith Ltd" & vbCrLf & "   Serial Number: 1234" & vbCrLf, Message)
        ' The message and stack trace each follow a heading on its own line, with a blank line
        ' between the two parts.
        Assert.Contains("ERROR MESSAGE: " & vbCrLf & "Something broke." & vbCrLf & vbCrLf & "STACK TRACE: " & vbCrLf & "at Somewhere()" & vbCrLf, Message)

        Dim LogFile As String = Path.GetTempFileName()
        ' Two appends to one file keep both reports, so the heading appears twice.
        Logger().AppendToLogFile(LogFile)
        Logger().AppendToLogFile(LogFile)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(File.ReadAllText(LogFile), "PRODUCT INFORMATION").Count)

        ' Nothing writes ProductName & "Error.Log" beside the program; MONO_IOMAP=all turns the
        ' path's backslash into a separator.
        For Each Old As String In Directory.GetFiles(Application.StartupPath, "*Error.Log")
            ' Old default logs are deleted so that Single finds only the one written next.
            File.Delete(Old)
        Next
        ' Nothing as the path makes the logger write to its default file in the program's folder.
        Logger().AppendToLogFile(Nothing)
        Dim DefaultFile As String = Directory.GetFiles(Application.StartupPath, "*Error.Log").Single()
        Assert.Contains("Something broke.", File.ReadAllText(DefaultFile))
        File.Delete(DefaultFile)
    End Sub

    <Fact>
    Public Sub AppendToEventLogWritesAnEntryToTheLocalLog()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "quickquery-eventlog-" & Guid.NewGuid.ToString("N"))
        ' The variable points the event log at a local store in a new folder, so the log holds
        ' only this test's entry.
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & Folder)
        Try
            ' The entry goes to a log named after ProductName, with AssemblyName as its source.
            Logger().AppendToEventLog(True)
            Dim Log As New EventLog("QuickQueryTests")
            Dim Entry As EventLogEntry = Log.Entries.Cast(Of EventLogEntry).Single()
            Assert.Equal("MainEXE", Entry.Source)
            Assert.Equal(EventLogEntryType.Error, Entry.EntryType)
            Assert.Contains("Something broke.", Entry.Message)
        Finally
            ' The variable is cleared in Finally so later tests use the normal event log.
            Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub SendAsEmailMailsTheReport()
        Using Mail As New MailCatcher
            Logger().SendAsEmail()
            ' The mail has gone out when SendAsEmail returns, as a handler of a terminating
            ' exception needs before the process ends.
            Dim Received As String = Mail.WaitForMessage(0)
            Assert.NotNull(Received)
            ' The report's fixed address appears in the mail, along with the cause.
            Assert.Contains("ErrorReporting@errorreports.example", Received)
            Assert.Contains("Something broke.", Received)
        End Using
    End Sub

    ''' <summary>
    ''' Throws from the first paint of a new window, inside the message loop, with the handler
    ''' hooked as Kernel.Main hooks it, and answers the report dialog as a user would.
    ''' </summary>
    Private Sub ThrowInTheMessageLoop(ByVal answer As Action(Of Form))
        Dim Owner As New Form
        Dim Thrown As Boolean
        ' The form's paint handler throws inside the message loop, where the hooked handler
        ' catches it.
        AddHandler Owner.Paint, Sub()
                                    ' Only the first paint throws, so repaints after the report
                                    ' dialog closes do not raise it again.
                                    If Thrown Then Return
                                    Thrown = True
                                    Throw New InvalidOperationException("The query window broke.")
                                End Sub
        ' The answer is set up before Show because the report dialog opens inside the message loop
        ' that Show starts.
        Dim Dialog As New DialogAnswer("View Error Report", answer)
        ' The handler is hooked only for this call and unhooked in Finally so later tests are not
        ' affected.
        ErrorHandling.HandleAppThreadErrors()
        Try
            Owner.Show()
            ' Messages are pumped until the report dialog has been answered.
            Sample.PumpUntil(Function() Dialog.Done)
            Assert.True(Dialog.WasShown())
        Finally
            ErrorHandling.UnHandleAppThreadErrors()
            Owner.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AnUnhandledExceptionShowsTheReportAndSendMailsIt()
        Using Mail As New MailCatcher
            Dim Report As String = Nothing
            Dim Raised As Exception = Nothing
            ' The subscriber records the exception passed to ThreadExceptionRaised so it can be
            ' checked after the dialog.
            Dim Subscriber As ErrorHandling.ThreadExceptionRaisedEventHandler = Sub(sender, e) Raised = e.Exception
            AddHandler ErrorHandling.ThreadExceptionRaised, Subscriber
            Try
                ThrowInTheMessageLoop(Sub(dialog)
                                          ' The report text is read from txtErrorReport before
                                          ' cmdSend is pressed.
                                          Report = DirectCast(dialog.Controls("txtErrorReport"), TextBox).Text
                                          DirectCast(dialog.Controls("cmdSend"), Button).PerformClick()
                                      End Sub)
            Finally
                RemoveHandler ErrorHandling.ThreadExceptionRaised, Subscriber
            End Try
            Assert.Contains("The query window broke.", Report)
            ' The wait is up to 15 seconds, since this mail is sent from the report dialog.
            Assert.Contains("The query window broke.", Mail.WaitForMessage(15000))
            ' The event carries the exception that was thrown.
            Assert.Equal("The query window broke.", Raised.Message)
        End Using
    End Sub

    <Fact>
    Public Sub DontSendMailsNothing()
        Using Mail As New MailCatcher
            ThrowInTheMessageLoop(Sub(dialog) DirectCast(dialog.Controls("cmdDontSend"), Button).PerformClick())
            ' After Don't Send no mail arrives within three seconds.
            Assert.Null(Mail.WaitForMessage(3000))
        End Using
    End Sub

End Class
