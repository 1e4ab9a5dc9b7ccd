' Lets the user pick a database kind with radio buttons, then builds an input form from the last
' public constructor of that kind, with a label and a text box for each String parameter or a
' check box for each Boolean one. Open reads those controls back in parameter order, builds the
' chosen type by reflection and opens a query window on it. _CurrentType carries the choice
' between the two steps, so RefreshLabels must have run before Open is pressed.
Imports WelmeRo
Imports WelmeRo.DatabaseAccess

Public Class fOpenDatabase

    ''' <summary>
    ''' Set only by RefreshLabels and read by cmdOpen_Click to find the same constructor again.
    ''' </summary>
    Private _CurrentType As Type

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub rbtnUserSpec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnUserSpec.CheckedChanged
        RefreshLabels(GetType(WelmeRo.DatabaseAccess.GenericOleDB))
    End Sub

    Private Sub rbtnODBC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnODBC.CheckedChanged
        RefreshLabels(GetType(WelmeRo.DatabaseAccess.OdbcDB))
    End Sub

    Private Sub rbtnMsAccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnMsAccess.CheckedChanged
        RefreshLabels(GetType(WelmeRo.DatabaseAccess.MSAccessDB))
    End Sub

    Private Sub rbtnFoxPro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnFoxPro.CheckedChanged
        RefreshLabels(GetType(WelmeRo.DatabaseAccess.FoxProDB))
    End Sub

    Private Sub rbtnSQLServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnSQLServer.CheckedChanged
        RefreshLabels(GetType(WelmeRo.DatabaseAccess.SqlServerDB))
    End Sub

    Private Sub RefreshLabels(ByVal currentType As Type)
        Dim verticalSpacing As Integer = 20
        _CurrentType = currentType
        Dim Constructors() As Reflection.ConstructorInfo = _CurrentType.GetConstructors
        ' Copied to an array first, because disposing a child control takes it out of
        ' GroupBox2.Controls while the loop runs.
        For Each OldControl As Control In GroupBox2.Controls.Cast(Of Control).ToArray
            OldControl.Dispose()
        Next
        GroupBox2.Controls.Clear()

        ' Only the last constructor is used, here and in cmdOpen_Click. Each input control is
        ' named with a prefix plus the parameter name so that cmdOpen_Click can find it.
        For Each MyParameter As Reflection.ParameterInfo In Constructors(Constructors.Length - 1).GetParameters
            Dim currentLabel As New Label
            currentLabel.Name = "lbl" & MyParameter.Name
            currentLabel.Text = MyParameter.Name
            currentLabel.Location = New Point(5, verticalSpacing)

            ' A parameter of any other type gets a label but no input control.
            Select Case MyParameter.ParameterType.Name
                Case "String"
                    Dim currentString As New TextBox
                    currentString.Name = "txt" & MyParameter.Name
                    currentString.Text = ""
                    currentString.Location = New Point(currentLabel.Width + 5, verticalSpacing)
                    GroupBox2.Controls.Add(currentString)
                Case "Boolean"
                    Dim currentBoolean As New CheckBox
                    currentBoolean.Name = "chk" & MyParameter.Name
                    currentBoolean.Checked = False
                    currentBoolean.Location = New Point(currentLabel.Width + 5, verticalSpacing)
                    GroupBox2.Controls.Add(currentBoolean)
            End Select

            ' With a label height of 23, the second row starts at 20 + 23 + 5 = 48.
            verticalSpacing += currentLabel.Height + 5
            GroupBox2.Controls.Add(currentLabel)
        Next
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        Dim Constructors() As Reflection.ConstructorInfo = _CurrentType.GetConstructors
        ' VB array bounds are upper limits, so three parameters give indexes 0 to 2.
        Dim Parameters(Constructors(Constructors.Length - 1).GetParameters.Length - 1) As Object

        Dim i As Integer
        For Each MyParameter As Reflection.ParameterInfo In Constructors(Constructors.Length - 1).GetParameters
            Select Case MyParameter.ParameterType.Name
                Case "String"
                    ' Searches only the direct children of GroupBox2, using the names built in
                    ' RefreshLabels.
                    Dim currentString As TextBox = GroupBox2.Controls.Find("txt" & MyParameter.Name, False)(0)
                    Parameters(i) = currentString.Text
                Case "Boolean"
                    Dim currentBoolean As CheckBox = GroupBox2.Controls.Find("chk" & MyParameter.Name, False)(0)
                    Parameters(i) = currentBoolean.Checked
            End Select
            ' Counts every parameter, so each value stays at its constructor position, and a slot
            ' for an unsupported type stays Nothing.
            i += 1
        Next

        Dim MyDB As IDO = DirectCast(Activator.CreateInstance(_CurrentType, Parameters), IDO)
        ' As in fOpenDB, a failing query is kept in LastException and shown as "Query Error", and
        ' the Options timeout is handed on.
        DirectCast(MyDB, DOBase).CatchExceptions = True
        ' Uses 60 when no TimeOut value is stored.
        DirectCast(MyDB, DOBase).TimeOut = CInt(WelmeRo.Tools.Registry.GetUserRegValue(Kernel.RegistryPath, "TimeOut", 60))
        ' The first constructor argument also becomes the window's second argument.
        Dim Window As New fQueryWindow(MyDB, CType(Parameters(0), String))
        ' Shown inside the main window, as fOpenDB does; this dialog stays open.
        Window.MdiParent = Kernel.MainForm
        Window.Show()
    End Sub

End Class
