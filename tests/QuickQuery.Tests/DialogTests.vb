Imports System.IO
Imports WelmeRo.Tools

''' <summary>
''' The query window's scripts, Find, Options, About, the Window menu and the clipboard commands.
''' </summary>
Public Class DialogTests

    Private Function TempScript() As String
        ' A new GUID in each name keeps scripts from different tests apart in the shared temp
        ' folder.
        Return Path.Combine(Path.GetTempPath(), "quickquery-" & Guid.NewGuid.ToString("N") & ".sql")
    End Function

    <Fact>
    Public Sub SaveWithNoPathGoesThroughSaveAsAndOpenLoadsTheScript()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Dim Script As String = TempScript()
            Window.QueryText = "SELECT Name FROM Customers"
            ' The answer is set up before the click because the save dialog is modal and the click
            ' does not return until it has been answered.
            Dim SaveAs As New DialogAnswer("Save As", Script)
            ' The window has no file path yet, so Save goes through the Save As dialog, which
            ' WasShown confirms.
            Kernel.MainForm.mnuFile_Save.PerformClick()
            Assert.True(SaveAs.WasShown())
            Assert.Equal("SELECT Name FROM Customers", File.ReadAllText(Script))
            ' After the save the window keeps the chosen path as CurrentFilePath.
            Assert.Equal(Script, Window.CurrentFilePath)

            Dim Other As String = TempScript()
            File.WriteAllText(Other, "SELECT City FROM Customers")
            Dim Open As New DialogAnswer("Open", Other)
            ' Open reads the file into the active query window and replaces its text and its path.
            Kernel.MainForm.mnuFile_Open.PerformClick()
            Assert.True(Open.WasShown())
            Assert.Equal("SELECT City FROM Customers", Window.QueryText)
            Assert.Equal(Other, Window.CurrentFilePath)
            ' The title is built as "DSN - ", the DSN, " - " and the open file's path.
            Assert.Equal("DSN - " & Sample.DSN & " - " & Other, Window.Text)
            ' Disposing the main form removes the MDI parent the window opened under, so the next
            ' test starts with a fresh one.
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ClosingAsksToSaveOnlyAfterAChange()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT 1"
            ' The save prompt's title joins the product name and the DSN with a dash; answering
            ' Cancel stops the close.
            Dim Prompt As New DialogAnswer("Quick Query II-" & Sample.DSN, DialogResult.Cancel)
            Kernel.MainForm.mnuFile_Close.PerformClick()
            Assert.True(Prompt.WasShown())
            Assert.Equal("Do you want to save your changes?", Prompt.Message)
            ' After Cancel the window is still open, and its text is still unsaved.
            Assert.False(Window.IsDisposed)

            ' Yes saves through the save dialog and lets the close go on.
            Dim Script As String = TempScript()
            ' A fresh answer for the second close, this time Yes.
            Prompt = New DialogAnswer("Quick Query II-" & Sample.DSN, DialogResult.Yes)
            Dim SaveAs As New DialogAnswer("Save As", Script)
            ' Yes must save first, and since the window still has no path, the save goes through
            ' Save As before the close goes on.
            Kernel.MainForm.mnuFile_Close.PerformClick()
            Assert.True(Prompt.WasShown())
            Assert.True(SaveAs.WasShown())
            Assert.Equal("SELECT 1", File.ReadAllText(Script))
            ' Once the save succeeds the close completes and the window is disposed.
            Assert.True(Window.IsDisposed)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub FindSelectsTheNextMatchAndWrapsFromTheEnd()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT Code FROM Regions WHERE Code = 'A' ORDER BY Code"
            ' The caret goes to the end of the text (position 55), so the first search has nothing
            ' after it and must wrap to the start.
            Window.txtQuery.Select(Window.QueryText.Length, 0)
            ' The toolbar Search button is enabled once a query window is open.
            Assert.True(Kernel.MainForm.tbMain_Search.Enabled)
            Sample.ClickButton(Kernel.MainForm.tbMain_Search)
            ' Find opens without blocking, so the test picks it out of the open forms.
            Dim Finder As fFind = Application.OpenForms.OfType(Of fFind).Single()
            ' Lowercase "code" still matches "Code", so the search ignores case.
            Finder.txtFind.Text = "code"
            Finder.cmdFind.PerformClick()
            ' From the end the search wraps to the first "Code", after "SELECT " at 7, and selects
            ' its four characters.
            Assert.Equal(7, Window.txtQuery.SelectionStart)
            Assert.Equal(4, Window.txtQuery.SelectionLength)
            Finder.cmdFind.PerformClick()
            ' Each Find starts after the current selection: 7, then the "Code" after WHERE at 31,
            ' then the one after ORDER BY at 51.
            Assert.Equal(31, Window.txtQuery.SelectionStart)
            Finder.cmdFind.PerformClick()
            Assert.Equal(51, Window.txtQuery.SelectionStart)
            Finder.cmdFind.PerformClick()
            ' Past the last match at 51 there is none left, so the next Find wraps back to 7.
            Assert.Equal(7, Window.txtQuery.SelectionStart)
            Finder.Dispose()
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub OptionsOkStoresTheSettingsAndOpenWindowsTakeThem()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            ' These values are stored before Options opens, so the dialog loads them and OK writes
            ' them back and applies them.
            Registry.SetUserRegValue(Kernel.RegistryPath, "fQueryWindow.txtQuery.BackColor", Color.LightYellow.ToArgb)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.BackColor", Color.LightBlue.ToArgb)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.ForeColor", Color.DarkRed.ToArgb)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fQueryWindow.lvResults.Items.Font.Size", 14)
            ' SnapAssistantDirection is set here and read after OK to show that OK keeps a setting
            ' the dialog's user did not touch.
            Registry.SetUserRegValue(Kernel.RegistryPath, "SnapAssistantDirection", 2)
            ' The lambda runs while Options is shown modally; it fills the fields and presses OK
            ' from inside the dialog.
            Dim Answer As New DialogAnswer("Options", Sub(dialog)
                                                          Dim Options As fOptions = dialog
                                                          Options.txtName.Text = "Ann Smith"
                                                          Options.txtCompany.Text = "Smith Ltd"
                                                          Options.nudTimeOut.Value = 30
                                                          ' OK in the column font dialog keeps the stored colour.
                                                          Dim FontAnswer As New DialogAnswer("Font", Sub(fonts) fonts.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick())
                                                          ' cmdlvcolFont opens the Font dialog for the results
                                                          ' columns, answered by FontAnswer.
                                                          Options.cmdlvcolFont.PerformClick()
                                                          Assert.True(FontAnswer.WasShown())
                                                          ' OK stores the settings and closes Options, so the
                                                          ' click on the menu item returns.
                                                          Options.cmdOK.PerformClick()
                                                      End Sub)
            Kernel.MainForm.mnuTools_Options.PerformClick()
            Assert.True(Answer.WasShown())
            Assert.Equal("Ann Smith", Registry.GetUserRegValue(Kernel.RegistryPath, "Name", ""))
            Assert.Equal("Smith Ltd", Registry.GetUserRegValue(Kernel.RegistryPath, "Company", ""))
            Assert.Equal(30, CInt(Registry.GetUserRegValue(Kernel.RegistryPath, "TimeOut", 0)))
            Assert.Equal(2, Registry.GetUserRegValue(Kernel.RegistryPath, "SnapAssistantDirection", 0))
            ' Windows that are already open pick up the new settings when OK is pressed.
            Assert.Equal(Color.LightYellow.ToArgb, Window.txtQuery.BackColor.ToArgb)
            ' The keys stored under lvResults names are applied to the dgvResults grid:
            ' background, cell text colour and cell font.
            Assert.Equal(Color.LightBlue.ToArgb, Window.dgvResults.BackgroundColor.ToArgb)
            Assert.Equal(Color.DarkRed.ToArgb, Window.dgvResults.DefaultCellStyle.ForeColor.ToArgb)
            Assert.Equal(14.0F, Window.dgvResults.DefaultCellStyle.Font.Size)
            ' The row template height follows the 14 point font, so it ends up taller than the
            ' grid's own font.
            Assert.True(Window.dgvResults.RowTemplate.Height > Window.dgvResults.Font.Height)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub OptionsCancelStoresNothing()
        Using New AppRegistryScope
            Registry.SetUserRegPath(Kernel.RegistryPath)
            Registry.SetUserRegValue(Kernel.RegistryPath, "Name", "Ann Smith")
            ' fOptions reads and writes its settings under the registry path it is given.
            Dim Options As New fOptions(Kernel.RegistryPath)
            Options.Show()
            Options.txtName.Text = "Someone Else"
            Options.nudTimeOut.Value = 5
            ' Cancel stores nothing: Name keeps its old value, and TimeOut stays missing, so it
            ' reads back as the default "".
            Options.cmdCancel.PerformClick()
            Assert.Equal("Ann Smith", Registry.GetUserRegValue(Kernel.RegistryPath, "Name", ""))
            Assert.Equal("", Registry.GetUserRegValue(Kernel.RegistryPath, "TimeOut", ""))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheAssemblyAndRegistrationDetails()
        Using New AppRegistryScope
            Registry.SetUserRegPath(Kernel.RegistryPath)
            Registry.SetUserRegValue(Kernel.RegistryPath, "Name", "Ann Smith")
            Dim About As New fAbout
            About.Show()
            Assert.Equal("About Quick Query II", About.Text)
            ' The two spaces after "Version" are part of the expected label text.
            Assert.Equal("Version  2.0.0.0", About.lblVersion.Text)
            Assert.Equal("A query tool for ODBC and OLE DB data sources.", About.lblAppDesc.Text)
            Assert.Equal("Copyright © Fabrikam Software Co.", About.lblCopyright.Text)
            ' lblCustomer shows the stored Name; with no Company value stored, lblRegCompany shows
            ' "Unregistered Company".
            Assert.Equal("Ann Smith", About.lblCustomer.Text)
            Assert.Equal("Unregistered Company", About.lblRegCompany.Text)
            About.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub WindowMenuArrangesTheWindowsAndCloseClosesTheActiveOne()
        Using New AppRegistryScope
            Dim First As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            ' New Window opens a second query window, and DoEvents lets it become the active MDI
            ' child.
            Kernel.MainForm.mnuFile_NewWin.PerformClick()
            Application.DoEvents()
            Dim Second As fQueryWindow = Kernel.MainForm.ActiveMdiChild
            Assert.NotSame(First, Second)
            ' Run Query on the menu and on the toolbar is enabled while a query window is open.
            Assert.True(Kernel.MainForm.mnuTools_RunQuery.Enabled)
            Assert.True(Kernel.MainForm.tbMain_Run.Enabled)

            Kernel.MainForm.mnuWindow_TileVertical.PerformClick()
            ' Tiling vertically puts the windows side by side: same top, different left.
            Assert.Equal(First.Top, Second.Top)
            Assert.NotEqual(First.Left, Second.Left)
            ' Tiling horizontally stacks them: same left, different top.
            Kernel.MainForm.mnuWindow_TileHorizontal.PerformClick()
            Assert.Equal(First.Left, Second.Left)
            Assert.NotEqual(First.Top, Second.Top)
            Kernel.MainForm.mnuWindow_Cascade.PerformClick()
            Assert.NotEqual(First.Location, Second.Location)
            ' MdiList makes the Window menu list the open child windows.
            Assert.True(Kernel.MainForm.mnuWindows_Windows.MdiList)

            ' Each Close closes the active window, so two clicks close both windows.
            Kernel.MainForm.mnuFile_Close.PerformClick()
            Kernel.MainForm.mnuFile_Close.PerformClick()
            ' DoEvents lets the closes finish before MdiChildren and the Run commands are checked.
            Application.DoEvents()
            Assert.Empty(Kernel.MainForm.MdiChildren)
            ' With no query window left, Run Query is disabled on the menu and the toolbar.
            Assert.False(Kernel.MainForm.mnuTools_RunQuery.Enabled)
            Assert.False(Kernel.MainForm.tbMain_Run.Enabled)
            Kernel.MainForm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ClipboardCommandsCopyTheResultsAndEditTheQuery()
        Using New AppRegistryScope
            Dim Window As fQueryWindow = Sample.OpenQueryWindow(Sample.FreshSource())
            Window.QueryText = "SELECT * FROM Customers WHERE Id = 2"
            ' The query runs on DSOThread, so messages are pumped until the thread ends, then once
            ' more so the results reach the grid.
            Window.ExecuteCurrentQuery()
            Sample.PumpUntil(Function() Not Window.DSOThread.IsAlive)
            Application.DoEvents()
            ' Column names are copied joined by commas, without quotes.
            Window.CopyColumnNamesToolStripMenuItem.PerformClick()
            Assert.Equal("Id,Name,City", WelmeRo.Tools.Clipboard.GetClipboardText())
            Window.dgvResults.Rows(0).Selected = True
            ' Copy Row Data copies the selected row's values, joined by commas in column order.
            Window.CopyRowDataToolStripMenuItem.PerformClick()
            Assert.Equal("2,Customer 2,Austin", WelmeRo.Tools.Clipboard.GetClipboardText())

            Window.txtQuery.Select(0, 7)
            ' Cut takes the first seven characters, "SELECT " with its space, out of the text and
            ' onto the clipboard.
            Window.CutToolStripMenuItem.PerformClick()
            Assert.Equal("* FROM Customers WHERE Id = 2", Window.QueryText)
            Window.txtQuery.Select(Window.QueryText.Length, 0)
            Window.PasteToolStripMenuItem.PerformClick()
            ' Paste at the end appends the cut text, so the text now ends in "2SELECT ".
            Assert.Equal("* FROM Customers WHERE Id = 2SELECT ", Window.QueryText)
            Window.txtQuery.Select(0, 6)
            Window.CopyToolStripMenuItem.PerformClick()
            ' Copy leaves the text as it is and puts the selected six characters on the clipboard.
            Assert.Equal("* FROM", WelmeRo.Tools.Clipboard.GetClipboardText())
            Kernel.MainForm.Dispose()
        End Using
    End Sub

End Class
