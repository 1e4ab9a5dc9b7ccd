' Starts the application. Main stops when CheckPrevAppInstance reports another instance, and
' otherwise sets the licence flag from the stored serial number. It then installs global exception
' handlers, shows the splash modally, and runs the main form until it closes, removing the
' handlers afterwards.
Imports WelmeRo.Tools
Imports System
Imports System.Threading
Imports System.ComponentModel
Imports System.Windows.Forms
Imports WelmeRo.DatabaseAccess
Imports WelmeRo

Public Class Kernel
    Private Const _RegistryPath As String = "Software\ZalreNex\QuickQuery2"
    Private Const _ODBCPath As String = "Software\ODBC\ODBC.INI\"
    Private Const _TipFileName As String = "Tips.DAT"

    Private Const _ProductID As String = "8F66227E0485"

    ''' <summary>
    ''' Set by CheckAppRegistered in Main; False until that runs.
    ''' </summary>
    Private Shared _AppLicensed As Boolean
    Private Shared _LocRM As New Resources.ResourceManager(GetType(Kernel))

    Public Shared MainForm As fmdiMain


    Public Shared Sub Main()
        Dim SplashForm As New fSplash

        Thread.CurrentThread.Name = "MainEXE - DBQueryTool"
        Thread.CurrentThread.Priority = ThreadPriority.Normal


        If CheckPrevAppInstance(Nothing) = True Then
            Exit Sub
        End If

        CheckAppRegistered()

        WelmeRo.ExceptionHandling.ErrorHandling.HandleGlobalAppErrors()
        WelmeRo.ExceptionHandling.ErrorHandling.HandleAppThreadErrors()

        ' Created before the splash is shown, so MainForm is already set while the splash is open.
        MainForm = New fmdiMain

        SplashForm.ShowDialog()

        Application.Run(MainForm)

        WelmeRo.ExceptionHandling.ErrorHandling.UnHandleGlobalAppErrors()
        WelmeRo.ExceptionHandling.ErrorHandling.UnHandleAppThreadErrors()
    End Sub

    Public Shared ReadOnly Property AppLicensed() As Boolean
        Get
            Return _AppLicensed
        End Get
    End Property

    Public Shared ReadOnly Property RegistryPath() As String
        Get
            Return _RegistryPath
        End Get
    End Property

    Public Shared ReadOnly Property TipFileName() As String
        Get
            Return _TipFileName
        End Get
    End Property

    Friend Shared ReadOnly Property ProductID() As String
        Get
            Return _ProductID
        End Get
    End Property

    Private Shared Sub CheckAppRegistered()
        Dim AppRegNum As String = GetUserRegValue(RegistryPath, "SerialNum", "")


        ' A missing serial falls back to the empty default and counts as unlicensed.
        If AppRegNum = "" Then
            _AppLicensed = False

            Exit Sub
        End If
        Try
            ' Each check only looks for its text anywhere in the serial, so the order and position
            ' of the parts do not matter.
            If AppRegNum.IndexOf("MH") <= -1 Then
                _AppLicensed = False

                Exit Sub
            End If

            If AppRegNum.IndexOf(ProductID) <= -1 Then
                _AppLicensed = False

                Exit Sub
            End If

            If AppRegNum.IndexOf("M" & Application.ProductVersion.Split("."c)(0)) <= -1 Then
                _AppLicensed = False

                Exit Sub
            End If
        Catch except As Exception
            ' Any exception during the checks also leaves the application unlicensed.
            _AppLicensed = False

            Exit Sub
        End Try


        _AppLicensed = True
    End Sub
End Class
