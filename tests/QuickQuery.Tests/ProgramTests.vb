Imports WelmeRo.Tools

Public Class ProgramTests

    <Fact>
    Public Sub MainWindowTakesBoundsFromRegistryAndExitSavesThem()
        Using New AppRegistryScope
            ' This creates the emptied settings key so the bounds can be written into it.
            Registry.SetUserRegPath(Kernel.RegistryPath)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Top", 70)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Left", 80)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Width", 640)
            Registry.SetUserRegValue(Kernel.RegistryPath, "fmdiMain.Height", 480)
            Kernel.MainForm = New fmdiMain
            Kernel.MainForm.Show()

            ' Left and Top become X and Y, so the stored 80 and 70 give Rectangle(80, 70, 640,
            ' 480).
            Assert.Equal(New Rectangle(80, 70, 640, 480), Kernel.MainForm.Bounds)
            ' With the emptied settings key, the title carries the Unregistered suffix.
            Assert.Equal("Quick Query II (Unregistered)", Kernel.MainForm.Text)
            Assert.Equal(10, Kernel.MainForm.ilsToolBarButtons.Images.Count)
            Assert.NotNull(Kernel.MainForm.Icon)

            Kernel.MainForm.Bounds = New Rectangle(90, 60, 700, 500)
            ' Exit writes the current bounds back, so the moved and resized values, 90 and 500,
            ' are what is read afterwards.
            Kernel.MainForm.mnuFile_Exit.PerformClick()
            Assert.Equal(500, Registry.GetUserRegValue(Kernel.RegistryPath, "fmdiMain.Height", 0))
            Assert.Equal(90, Registry.GetUserRegValue(Kernel.RegistryPath, "fmdiMain.Left", 0))
        End Using
    End Sub

    <Fact>
    Public Sub SplashShowsProductAndClosesItself()
        Dim Splash As New fSplash
        ' ShowDialog is given no answer, so it returns only because the splash closes on its own.
        Splash.ShowDialog()
        Assert.Equal("Quick Query II", Splash.lblProductName.Text)
        Assert.Equal("Version 2.0.0", Splash.lblVersion.Text)
    End Sub

End Class
