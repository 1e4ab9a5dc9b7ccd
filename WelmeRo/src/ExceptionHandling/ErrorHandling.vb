Imports System.Threading
Imports System.Reflection
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms

Namespace ExceptionHandling

    ''' <summary>
    ''' A shared helper that can be used to uniformly handle exceptions within your programs.
    ''' </summary>
    ''' <remarks>
    ''' You should handle ThreadExceptionRaised in your application at, at bare minimum, the entry point of the application. Any application events can be caught at that level. Thread exceptions, the most likely to get anyone into trouble, are caught at the main form. If you create your application with more than one thread, you should probably worry about catching at more points. Or don't -- this should get you close.
    ''' <para>GlobalExceptionRaised is a useful indicator by which you can decide to prevent your program from crashing at the global level due to an unhandled exception. One, it's a good practice. Two, it prevents your program from crashing to the desktop.</para>
    ''' <example>
    ''' <para>This sample shows you how to trap and handle global application errors.</para>
    ''' <code>Private Sub Startup(ByVal sender As System.Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
    '''     WelmeRo.ExceptionHandling.ErrorHandling.HandleGlobalAppErrors()
    ''' End Sub
    ''' </code></example>
    ''' <para>This sample shows you how to handle an exception and log the error information.</para>
    ''' <code>Private Sub MainForm_ThreadException(ByVal sender As System.Object, ByVal e As System.Threading.ThreadExceptionEventArgs) Handles MyBase.ThreadException
    '''     ErrorHandling.HandleAppThreadErrors()
    ''' End Sub
    ''' </code>
    ''' <para>This sample is the event handler for the Thread Exception Handler indicating the code that actually handles the error.</para>
    ''' <code>Private Sub MainForm_ThreadException(ByVal sender As System.Object, ByVal e As System.Threading.ThreadExceptionEventArgs) Handles MyBase.ThreadException
    '''   Dim ep As New ErrorLogger
    '''   Dim dialogError As New fErrorReport
    '''   Dim thrownException As Exception
    '''   thrownException = e.Exception
    '''   ep.AssemblyName = thrownException.Source
    '''   Dim fv As FileVersionInfo
    '''   fv = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
    '''   ep.AssemblyVersion = fv.FileMajorPart &amp; "." &amp; fv.FileMinorPart &amp; "." &amp; fv.FileBuildPart
    '''   fv = Nothing
    '''   ep.Cause = thrownException.Message
    '''   ep.StackTrace = thrownException.StackTrace
    '''   dialogError.ErrorText = ep.BuildMessage
    '''   If dialogError.ShowDialog = Windows.Forms.DialogResult.OK Then
    '''       ep.SendAsEmail()
    '''   End If
    ''' End Sub</code>
    ''' This may be an error structure which you can use as a starting point for your own exception handlers. The fErrorReport shown in the example is a patterned dialog displayed when an error occurs, giving the user the option to quit, continue, and logs the error. </remarks>
    Public NotInheritable Class ErrorHandling

#Region " Locals & Constructor "

        Private _ShowErrorForm As Boolean
        Private _LogError As Boolean
        ''' <summary>
        ''' The constructor is private, so the class is used only through its shared members.
        ''' </summary>
        Private Sub New()
        End Sub
#End Region

#Region " Public Properties "

        Public Property ShowErrorForm() As Boolean
            Get
                Return _ShowErrorForm
            End Get
            Set(ByVal Value As Boolean)
                _ShowErrorForm = Value
            End Set
        End Property

        Public Property LogError() As Boolean
            Get
                Return _LogError
            End Get
            Set(ByVal Value As Boolean)
                _LogError = Value
            End Set
        End Property
#End Region

#Region " Public Methods "

        ''' <summary>
        ''' This event handler is used to capture all unhandled exceptions in your appliation that did not catch them at the thread level. Responds to AppDomain.UnhandledException event. 
        ''' Call this from Main or within a Form Load event handler.<para>This maps to the AppDomain.UnhandledException event which triggers on global, unhandled exceptions.</para>
        ''' </summary>
        ''' <example>
        ''' <para>This sample demonstrates how to respond to a global error at the AppDomain.UnhandledException level using a wrapper class for global error handling.</para>
        ''' <code>Private Sub Application_Startup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Startup
        '''    WelmeRo.ExceptionHandling.ErrorHandling.HandleGlobalAppErrors()
        ''' End Sub
        ''' </code>
        ''' </example>
        ''' <remarks>For Applications only.</remarks>
        Public Shared Sub HandleGlobalAppErrors()
            ' Each call adds one more subscription. Calling this twice runs the handler twice per
            ' exception, showing two dialogs.
            AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf RaiseGlobalException
        End Sub

        ''' <summary>
        ''' This method will remove the event handler that processes errors for global unhandled exceptions. Responds to AppDomain.UnhandledException event.
        ''' </summary>
        ''' <remarks>For Applications only.</remarks>
        Public Shared Sub UnHandleGlobalAppErrors()
            ' Removes one subscription per call. The delegate for the same shared method compares
            ' equal, so it matches one added above.
            RemoveHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf RaiseGlobalException
        End Sub

        ''' <summary>
        ''' This handler receives all unhandled exceptions in a WinForms application at the thread level. When this method is called, all subsequent errors in an application will be handled by the RaiseThreadException handler. Responds to Application.ThreadException event.
        ''' <para>This is the place to know when your application is likely to crash -- it is responsible for decisions about presenting a dialog to the screen to notify the user that an exception has been raised and the first level of handling the exception.</para>
        ''' </summary>
        ''' <example>
        ''' <para>This sample shows you how to trap and handle application thread errors.</para>
        ''' <code>Private Sub Startup(ByVal sender As System.Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        '''     WelmeRo.ExceptionHandling.ErrorHandling.HandleAppThreadErrors()
        ''' End Sub
        ''' </code></example>
        <System.Security.Permissions.UIPermission(System.Security.Permissions.SecurityAction.Demand, Window:=System.Security.Permissions.UIPermissionWindow.SafeSubWindows)> _
        Public Shared Sub HandleAppThreadErrors()
            ' While a handler is attached, Windows Forms sends exceptions from the UI message loop
            ' here instead of showing its own dialog, and the application keeps running after the
            ' handler returns. As with HandleGlobalAppErrors, each call adds another subscription.
            AddHandler Application.ThreadException, AddressOf RaiseThreadException
        End Sub

        ''' <summary>
        ''' Removes the event handler that processes errors for WinForms application threads. Responds to Application.ThreadException event.
        ''' </summary>
        <System.Security.Permissions.UIPermission(System.Security.Permissions.SecurityAction.Demand, Window:=System.Security.Permissions.UIPermissionWindow.SafeSubWindows)> _
        Public Shared Sub UnHandleAppThreadErrors()
            RemoveHandler Application.ThreadException, AddressOf RaiseThreadException
        End Sub

#End Region

#Region " Private Members "

        ''' <summary>
        ''' Traps and processes errors not caught by the application thread. 
        ''' </summary>
        ''' <param name="sender">System.Object</param>
        ''' <param name="e">System.UnhandledExceptionEventArgs</param>
        ''' <remarks></remarks>
        Private Shared Sub RaiseGlobalException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
            ' UnhandledException only notifies. When e.IsTerminating is True the process still
            ' ends after all handlers return, so the dialog, the e-mail and GlobalExceptionRaised
            ' all happen on the way down.
            Dim dialogError As New fErrorReport
            Dim thrownException As Exception
            Dim ep As New ErrorLogger

            ' ExceptionObject is typed Object. CType throws InvalidCastException if it is not an
            ' Exception, and that throw happens inside this handler.
            thrownException = CType(e.ExceptionObject, Exception)
            ep.AssemblyName = thrownException.Source
            Dim fv As FileVersionInfo
            ' GetExecutingAssembly is this library, so the version reported is this DLL's file
            ' version, not the application's.
            fv = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
            ep.AssemblyVersion = fv.FileMajorPart & "." & fv.FileMinorPart & "." & fv.FileBuildPart
            fv = Nothing
            ep.Cause = thrownException.Message
            ep.StackTrace = thrownException.StackTrace
            ' The report text is built once, here, and the same text is shown in the dialog and
            ' mailed. BuildMessage stamps its own time when it runs.
            dialogError.ErrorText = ep.BuildMessage
            ' Only a DialogResult of OK sends the report. Any other result sends nothing, and
            ' nothing is written to a file or the event log in either case.
            If dialogError.ShowDialog = Windows.Forms.DialogResult.OK Then
                ep.SendAsEmail()
            End If
            dialogError.Dispose()
            ' Raised after the dialog closes, with the original sender and args. Subscribers get
            ' it whether or not the report was sent.
            RaiseEvent GlobalExceptionRaised(sender, e)
        End Sub

        ''' <summary>
        ''' Traps and processes errors not caught by the application thread. Built as a generalized handler to consolidate common operations performed when certain types of errors occur. Responds to Application.ThreadException.
        ''' </summary>
        ''' <param name="sender">System.Object</param>
        ''' <param name="e">ThreadExceptionEventArgs</param>
        ''' <description>
        ''' <para>An application can call these event handlers when there is an exception that either compromises the program's ability to continue or is an indication that there is a known bug in the program.</para>
        ''' <para>The event handler catches exceptions thrown in a thread that are not caught by any "try" and "catch" blocks contained in the stack, and then responds to the error in a manner consistent with the instructions contained in the handler.
        ''' <example>
        ''' <para>This sample is the event handler for the Thread Exception Handler indicating the code that actually handles the error.</para>
        ''' <code>Private Sub MainForm_ThreadException(ByVal sender As System.Object, ByVal e As System.Threading.ThreadExceptionEventArgs) Handles MyBase.ThreadException
        '''   Dim ep As New ErrorLogger
        '''   Dim dialogError As New fErrorReport
        '''   Dim thrownException As Exception
        '''   thrownException = e.Exception
        '''   ep.AssemblyName = thrownException.Source
        '''   Dim fv As FileVersionInfo
        '''   fv = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
        '''   ep.AssemblyVersion = fv.FileMajorPart &amp; "." &amp; fv.FileMinorPart &amp; "." &amp; fv.FileBuildPart
        '''   fv = Nothing
        '''   ep.Cause = thrownException.Message
        '''   ep.StackTrace = thrownException.StackTrace
        '''   dialogError.ErrorText = ep.BuildMessage
        '''   If dialogError.ShowDialog = Windows.Forms.DialogResult.OK Then
        '''       ep.SendAsEmail()
        '''   End If
        ''' End Sub</code>
        ''' The fErrorReport shown in the example is a patterned dialog displayed when an error occurs, giving the user the option to quit, continue, and logs the error. 
        ''' </example></para>
        ''' </description>
        ''' <remarks>
        ''' <permission cref="System.Security.Permissions.UIPermission">Demands SafeSubWindows. If defined under partial trust, creating this control may throw a SecurityException.</permission>
        ''' </remarks>
        <System.Security.Permissions.UIPermission(System.Security.Permissions.SecurityAction.Demand, Window:=System.Security.Permissions.UIPermissionWindow.SafeSubWindows)> _
        Private Shared Sub RaiseThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
            ' Runs on the UI thread that raised the exception, so ShowDialog is modal over the
            ' application. The steps match RaiseGlobalException, and ThreadExceptionRaised is
            ' raised afterwards as GlobalExceptionRaised is there.
            Dim dialogError As New fErrorReport
            Dim thrownException As Exception
            Dim ep As New ErrorLogger

            thrownException = e.Exception
            ep.AssemblyName = thrownException.Source
            Dim fv As FileVersionInfo
            fv = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
            ep.AssemblyVersion = fv.FileMajorPart & "." & fv.FileMinorPart & "." & fv.FileBuildPart
            fv = Nothing
            ep.Cause = thrownException.Message
            ep.StackTrace = thrownException.StackTrace
            dialogError.ErrorText = ep.BuildMessage
            If dialogError.ShowDialog = Windows.Forms.DialogResult.OK Then
                ep.SendAsEmail()
            End If
            dialogError.Dispose()
            RaiseEvent ThreadExceptionRaised(sender, e)
        End Sub

#End Region

#Region " Events & Delegates "

        ''' <summary>
        ''' A shared event holds its subscribers for the life of the application until they are
        ''' removed with RemoveHandler.
        ''' </summary>
        Public Shared Event GlobalExceptionRaised(ByVal sender As System.Object, ByVal e As System.UnhandledExceptionEventArgs)

        Public Shared Event ThreadExceptionRaised(ByVal sender As System.Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
#End Region

    End Class

    ''' <summary>
    '''   Automates structured error logging for various applications.
    ''' </summary>
    ''' <example>
    ''' <para>This sample is the event handler for the Thread Exception Handler indicating the code that actually handles the error.</para>
    ''' <code>Private Sub MainForm_ThreadException(ByVal sender As System.Object, ByVal e As System.Threading.ThreadExceptionEventArgs) Handles MyBase.ThreadException
    '''   Dim ep As New ErrorLogger
    '''   Dim dialogError As New fErrorReport
    '''   Dim thrownException As Exception
    '''   thrownException = e.Exception
    '''   ep.AssemblyName = thrownException.Source
    '''   Dim fv As FileVersionInfo
    '''   fv = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location)
    '''   ep.AssemblyVersion = fv.FileMajorPart &amp; "." &amp; fv.FileMinorPart &amp; "." &amp; fv.FileBuildPart
    '''   fv = Nothing
    '''   ep.Cause = thrownException.Message
    '''   ep.StackTrace = thrownException.StackTrace
    '''   dialogError.ErrorText = ep.BuildMessage
    '''   If dialogError.ShowDialog = Windows.Forms.DialogResult.OK Then
    '''       ep.SendAsEmail()
    '''   End If
    ''' End Sub</code></example>
    Public Class ErrorLogger

#Region " Public Properties & locals "
        ''' <summary>
        ''' All fields start as Nothing. Concatenating Nothing in BuildMessage yields an empty
        ''' string, so unset fields print as blank labels rather than throwing.
        ''' </summary>
        Private _AssemblyName As String
        Private _AssemblyVersion As String

        ' User and registration information
        Private _Name As String
        Private _CompanyName As String
        Private _ProductID As String
        Private _ProductName As String

        ' General error information
        Private _Cause As String
        Private _AdditionalInfo As String
        Private _StackTrace As String
        Private _ClassName As String

        Public Property AssemblyName() As String
            Get
                Return _AssemblyName
            End Get
            Set(ByVal Value As String)
                _AssemblyName = Value
            End Set
        End Property

        Public Property AssemblyVersion() As String
            Get
                Return _AssemblyVersion
            End Get
            Set(ByVal Value As String)
                _AssemblyVersion = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property CompanyName() As String
            Get
                Return _CompanyName
            End Get
            Set(ByVal Value As String)
                _CompanyName = Value
            End Set
        End Property

        Public Property ProductID() As String
            Get
                Return _ProductID
            End Get
            Set(ByVal Value As String)
                _ProductID = Value
            End Set
        End Property

        Public Property ProductName() As String
            Get
                Return _ProductName
            End Get
            Set(ByVal Value As String)
                _ProductName = Value
            End Set
        End Property

        Public Property Cause() As String
            Get
                Return _Cause
            End Get
            Set(ByVal Value As String)
                _Cause = Value
            End Set
        End Property

        Public Property AdditionalInfo() As String
            Get
                Return _AdditionalInfo
            End Get
            Set(ByVal Value As String)
                _AdditionalInfo = Value
            End Set
        End Property

        Public Property StackTrace() As String
            Get
                Return _StackTrace
            End Get
            Set(ByVal Value As String)
                _StackTrace = Value
            End Set
        End Property

        Public Property ClassName() As String
            Get
                Return _ClassName
            End Get
            Set(ByVal Value As String)
                _ClassName = Value
            End Set
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Appends the message to the log file specified by fileName.
        ''' <example>
        ''' <code>ep.AppendToLogFile("C:\Test.log")</code>
        ''' </example>
        ''' </summary>
        ''' <param name="fileName">Path and filename to the file into which the error should be logged to. If the file does not exist, it is created.</param>
        Public Sub AppendToLogFile(ByVal fileName As String)
            Dim sw As StreamWriter
            If fileName Is Nothing Then
                ' Only Nothing selects the default file: the startup folder plus ProductName plus
                ' "Error.Log", e.g. C:\Apps\Tool\ToolError.Log. An empty string goes to
                ' StreamWriter, which throws ArgumentException.
                sw = New StreamWriter(Application.StartupPath & "\" & Application.ProductName & "Error.Log", True)
            Else
                ' With append True, a missing file is created and an existing one is added to,
                ' never truncated.
                sw = New StreamWriter(fileName, True)
            End If
            ' Each call appends one full report. Consecutive reports are separated only by the
            ' trailing CR LF of BuildMessage.
            sw.Write(BuildMessage())
            sw.Close()
            sw = Nothing
        End Sub

        ''' <summary>
        ''' Write to the NT Event Log (Application area by default only). 
        ''' </summary>
        ''' <param name="CreateNewLog">Determine whether or not to create a new Log area. If set to true, the new log area is created if it does not exist. If set to false, then it does not write if the log area does not exist.</param>
        ''' <description>Event Log (Application area by default only).</description>
        Public Sub AppendToEventLog(ByVal CreateNewLog As Boolean)
            ' AssemblyName is used as the event source and ProductName as the log name. If either
            ' is unset, Nothing is passed on.
            Me.AppendToEventLog(CreateNewLog, _AssemblyName, _ProductName)
        End Sub

        ''' <summary>
        ''' Write to the NT Event Log.
        ''' </summary>
        ''' <param name="CreateNewLog">Determine whether or not to create a new Log area. If set to true, the new log area is created if it does not exist. If set to false, then it does not write if the log area does not exist.</param>
        ''' <param name="sourceName">Specify source name</param>
        ''' <param name="logFileName">Specify log file name</param>
        ''' Event Log.
        Public Sub AppendToEventLog(ByVal CreateNewLog As Boolean, ByVal sourceName As String, ByVal logFileName As String)
            If CreateNewLog = True Then
                ' A source can belong to only one log. If it is already registered to another log,
                ' SourceExists is True and entries go to that log.
                If EventLog.SourceExists(sourceName) = False Then
                    ' Registering a source needs administrative rights and throws without them.
                    EventLog.CreateEventSource(sourceName, logFileName)
                End If
            End If
            ' With CreateNewLog False and the source not registered, WriteEntry itself tries to
            ' register it under the Application log, which also needs administrative rights.
            EventLog.WriteEntry(sourceName, BuildMessage, EventLogEntryType.Error)
        End Sub

        ''' <summary>
        ''' Send error report in an email message to the error reporting address.
        ''' </summary>
        Public Sub SendAsEmail()
            ' Send error report over SMTP
            Dim smtpc As New System.Net.Mail.SmtpClient("mail.errorreports.example")
            ' Sender and recipient are the same fixed address. Nothing here reads Name,
            ' CompanyName or any other property except through BuildMessage.
            Dim sender As New System.Net.Mail.MailAddress("ErrorReporting@errorreports.example")
            Dim mailTo As New System.Net.Mail.MailAddress("ErrorReporting@errorreports.example")
            Dim msg As New System.Net.Mail.MailMessage(sender, mailTo)

            ' Email Message
            msg.Body = BuildMessage()
            msg.BodyEncoding = System.Text.Encoding.UTF8
            ' The subject time is DateTime.Now in the current culture's format. It is taken
            ' separately from the time inside the body, so the two can differ.
            msg.Subject = "Error Encountered in " & Application.ProductName & " - " & DateTime.Now.ToString
            msg.SubjectEncoding = System.Text.Encoding.UTF8

            ' Send returns once the message is sent, so a report sent on the way down from a
            ' terminating exception goes out before the process ends. As before, a failed send is
            ' not reported to the caller.
            Try
                smtpc.Send(msg)
            Catch ex As System.Net.Mail.SmtpException
            End Try
            msg.Dispose()
            smtpc.Dispose()
        End Sub

        ''' <summary>
        ''' Creates an aggregate message to fill fields in the error handling dialog and/or email.
        ''' </summary>
        ''' <returns>String containing the entire error details of the exception</returns>
        Public Function BuildMessage() As String
            ' Every line ends in CR LF. The cause is followed by one blank line before the stack trace.
            Dim strMessage As New System.Text.StringBuilder
            strMessage.Append("PRODUCT INFORMATION" & ControlChars.CrLf)
            ' Product name and version come from the running application. The assembly lines come
            ' from the properties the caller set.
            strMessage.Append("   Product Name: " & Application.ProductName & ControlChars.CrLf)
            strMessage.Append("   Product Version: " & Application.ProductVersion & ControlChars.CrLf)
            strMessage.Append("CURRENT ASSEMBLY INFORMATION" & ControlChars.CrLf)
            strMessage.Append("   Assembly Name: " & Me.AssemblyName & ControlChars.CrLf)
            strMessage.Append("   Assembly Ver: " & Me.AssemblyVersion & ControlChars.CrLf)
            ' This is the time BuildMessage runs, not when the exception was thrown. Two calls on
            ' the same logger give two different times.
            strMessage.Append("   Date & Time: " & DateTime.Now & ControlChars.CrLf)
            strMessage.Append("REGISTRATION INFORMATION" & ControlChars.CrLf)
            strMessage.Append("   Name: " & Me.Name & ControlChars.CrLf)
            strMessage.Append("   Company Name: " & Me.CompanyName & ControlChars.CrLf)
            ' ProductID is printed under the "Serial Number" label.
            strMessage.Append("   Serial Number: " & Me.ProductID & ControlChars.CrLf)
            strMessage.Append("ERROR MESSAGE: " & ControlChars.CrLf)
            strMessage.Append(_Cause & ControlChars.CrLf & ControlChars.CrLf)
            strMessage.Append("STACK TRACE: " & ControlChars.CrLf)
            strMessage.Append(_StackTrace & ControlChars.CrLf)
            Return strMessage.ToString

        End Function

#End Region

    End Class

End Namespace
