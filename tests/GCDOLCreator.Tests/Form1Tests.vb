''' <summary>
''' Drives Form1 as the program shows it, with the shipped config and the stand-in injectors beside
''' the tests, on ROM files written into a folder of the test's own.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xunit builds a new instance per test, so each test gets its own form and ROM folder.
    ''' </summary>
    Private ReadOnly form As New Form1
    Private ReadOnly romFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly closedDialogs As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(romFolder)
        ' Two SNES extensions and one NES ROM; each body names its ROM so a DOL's tail shows which
        ' ROM was injected.
        File.WriteAllText(Path.Combine(romFolder, "a.smc"), "ROM a")
        File.WriteAllText(Path.Combine(romFolder, "my game.sfc"), "ROM my game")
        File.WriteAllText(Path.Combine(romFolder, "c.nes"), "ROM c")
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Recursive, since Proceed writes DOL files into the folder.
        Directory.Delete(romFolder, True)
    End Sub

    ''' <summary>
    ''' Runs the action while a timer closes, as Cancel, each modal dialog it opens, keeping their captions.
    ''' </summary>
    Private Sub CloseDialogsDuring(ByVal action As Action)
        ' A Windows Forms timer ticks on the UI thread, and a modal dialog's own message loop
        ' keeps dispatching ticks, so it can close dialogs the action opens and waits on.
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        ' Copied with ToList since closing a form removes it from
                                        ' OpenForms while the loop runs.
                                        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                                            closedDialogs.Add(dialog.Text)
                                            dialog.Close()
                                        Next
                                    End Sub
            closer.Start()
            ' Runs synchronously; leaving Using disposes the timer so no later dialog is closed.
            action()
        End Using
    End Sub

    Private Function Injector(ByVal fileName As String) As String
        ' Reads the image from the injectors folder beside the test program; an expected DOL is
        ' this image followed by the ROM text.
        Return File.ReadAllText(Path.Combine(Application.StartupPath, "injectors", fileName))
    End Function

    <Fact>
    Public Sub StartFillsBothCombosFromTheConfig()
        Assert.Equal({"SNES (*.smc,*.sfc)", "NES (*.nes)"}, form.cbROMType.Items.Cast(Of String)())
        Assert.Equal({"snesdol.exe", "nesdol.exe"}, form.cbInjector.Items.Cast(Of String)())
        Assert.Equal(0, form.cbROMType.SelectedIndex)
        Assert.Equal(0, form.cbInjector.SelectedIndex)
        Assert.False(form.btnProceed.Enabled)
        Assert.Equal({"1", "snes.bin", "2", Nothing}, TiposInyectores.Cast(Of String)())
        Assert.Equal(2000, intDelay)
    End Sub

    <Fact>
    Public Sub CloseWritesTheRomFolderBackIntoTheConfig()
        ' Written with a trailing separator; the assertion expects it stored unchanged under
        ' section rompath, key path.
        strRutaROMs = romFolder & "\"
        form.Close()

        Assert.Equal(romFolder & "\", New IniFileReader(Path.Combine(Application.StartupPath, "GCDOLconfig.xml")).GetIniValue("rompath", "path"))
    End Sub

    <Fact>
    Public Sub BrowseCancelledReloadsTheListForTheFolderShown()
        form.txtROMFolder.Text = romFolder
        CloseDialogsDuring(AddressOf form.btnBrowse.PerformClick)

        Assert.Single(closedDialogs)
        ' The list comes from the folder typed in, filtered to the selected type's extensions,
        ' even though the browse dialog was cancelled.
        Assert.Equal({"a.smc", "my game.sfc"}, form.lstRoms.Items.Cast(Of String)())
        Assert.True(form.btnProceed.Enabled)
    End Sub

    <Fact>
    Public Sub ChangingRomTypeMovesTheInjectorAndRefillsTheList()
        form.txtROMFolder.Text = romFolder
        ' Setting SelectedIndex raises the change handlers at once, so the assertions below see
        ' their effects.
        form.cbROMType.SelectedIndex = 1

        Assert.Equal(1, form.cbInjector.SelectedIndex)
        Assert.Equal({"c.nes"}, form.lstRoms.Items.Cast(Of String)())
        Assert.True(form.btnProceed.Enabled)

        File.Delete(Path.Combine(romFolder, "a.smc"))
        File.Delete(Path.Combine(romFolder, "my game.sfc"))
        ' Switching back rereads the folder from disk, now with no SNES ROMs, so the list is empty
        ' and Proceed turns off.
        form.cbROMType.SelectedIndex = 0

        Assert.Equal(0, form.cbInjector.SelectedIndex)
        Assert.Empty(form.lstRoms.Items)
        Assert.False(form.btnProceed.Enabled)
    End Sub

    <Fact>
    Public Sub ChangingInjectorMovesTheRomType()
        form.cbInjector.SelectedIndex = 1

        Assert.Equal(1, form.cbROMType.SelectedIndex)
    End Sub

    <Fact>
    Public Sub ProceedWithTheCmdDrivenInjectorMakesEachDolFromItsExtensionsImage()
        form.txtROMFolder.Text = romFolder
        ' Browsing fills the list first; the Clear drops its dialog so only those from Proceed are
        ' counted.
        CloseDialogsDuring(AddressOf form.btnBrowse.PerformClick)
        closedDialogs.Clear()
        CloseDialogsDuring(AddressOf form.btnProceed.PerformClick)

        Assert.Equal({"Application message"}, closedDialogs)
        Assert.Equal(Injector("smc.bin") & "ROM a", File.ReadAllText(Path.Combine(romFolder, "a.dol")))
        ' Each extension gets its own image, smc.bin or sfc.bin, before the ROM bytes.
        Assert.Equal(Injector("sfc.bin") & "ROM my game", File.ReadAllText(Path.Combine(romFolder, "my game.dol")))
    End Sub

    <Fact>
    Public Sub ProceedWithAShellInjectorMakesTheDolAndCanDeleteTheRoms()
        form.txtROMFolder.Text = romFolder
        form.cbROMType.SelectedIndex = 1
        form.chkDelete.Checked = True
        CloseDialogsDuring(AddressOf form.btnProceed.PerformClick)

        Assert.Equal({"Application message"}, closedDialogs)
        Assert.Equal(Injector("nes.bin") & "ROM c", File.ReadAllText(Path.Combine(romFolder, "c.dol")))
        Assert.False(File.Exists(Path.Combine(romFolder, "c.nes")))
        Assert.Empty(form.lstRoms.Items)

        ' With no wait, the cmd-driven injector has made no DOL when its output is moved: the ROMs stay.
        closedDialogs.Clear()
        form.cbROMType.SelectedIndex = 0
        ' Shared state outside the form, so it stays zero until something sets it again in the
        ' same process.
        intDelay = 0
        CloseDialogsDuring(AddressOf form.btnProceed.PerformClick)

        ' One error box is shown in place of the success message.
        Assert.Equal({"Application error"}, closedDialogs)
        Assert.True(File.Exists(Path.Combine(romFolder, "a.smc")))
        Assert.True(File.Exists(Path.Combine(romFolder, "my game.sfc")))
    End Sub

End Class
