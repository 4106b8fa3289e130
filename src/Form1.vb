' Windows Forms front end that turns ROM files into .dol files by running external injector
' programs. Form1_Load reads the config through IniFileReader and fills two combo boxes: ROM types
' and injectors, paired by index. It also fills the shared TiposInyectores table and the ROM
' folder and delay values in modGlobal. The browse and combo handlers list the folder's files that
' match the selected type's patterns. btnProceed_Click then runs the matching injector on each
' listed file. FormClosing writes the folder back to the config, and bFormLoading stops the combo
' handlers from syncing while Load sets up the boxes.
Imports System.Resources
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Lets the user pick the ROM folder, rebuilds lstRoms from the selected type's patterns and
    ''' re-evaluates Proceed, using the same listing steps as cbROMType_SelectedIndexChanged.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlgCarpeta As New FolderBrowserDialog
        Dim i As Byte
        Dim j As Integer
        Dim NombresStringCad() As String
        Dim strSelected As String = ""

        ' The dialog opens at the last folder, which Form1_Load read from the config; after a
        ' pick, strRutaROMs gets a trailing backslash so FormClosing saves it in that form.
        dlgCarpeta.SelectedPath = strRutaROMs
        If dlgCarpeta.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtROMFolder.Text = dlgCarpeta.SelectedPath
            strRutaROMs = Me.txtROMFolder.Text + "\"
        End If

        ' A cancelled dialog still rescans the folder already in the text box, so Browse also
        ' works as a refresh.
        If Directory.Exists(txtROMFolder.Text) Then
            If Me.cbROMType.SelectedIndex <> -1 Then

                Me.lstRoms.Items.Clear()

                'add only file names without path
                strSelected = cbROMType.SelectedItem.ToString.Substring(cbROMType.SelectedItem.ToString.IndexOf("(") + 1, cbROMType.SelectedItem.ToString.IndexOf(")") - cbROMType.SelectedItem.ToString.IndexOf("(") - 1)

                ' strSelected is the text between the first "(" and the first ")" of the type
                ' item, e.g. "SNES (*.smc,*.sfc)" gives "*.smc,*.sfc", split into two GetFiles
                ' patterns; the item must contain "(" before ")", or the Substring length goes
                ' negative and throws.
                If strSelected.IndexOf(",") <> -1 Then
                    NombresStringCad = strSelected.Split(",")

                    For i = 0 To NombresStringCad.Length - 1

                        ' Each pattern is searched separately in the top folder only, so a file
                        ' matched by two patterns is listed twice.
                        Dim Files As String() = System.IO.Directory.GetFiles(Me.txtROMFolder.Text, NombresStringCad(i))

                        If Files.Length > 0 Then
                            For j = 0 To Files.Length - 1
                                ' Only the file name after the last Path.DirectorySeparatorChar
                                ' is kept. For "C:\roms\a.smc" on Windows, LastIndexOf is 7 and
                                ' Substring(8, 13 - 1 - 7) gives "a.smc".
                                Me.lstRoms.Items.Add(Files(j).Substring(Files(j).LastIndexOf(Path.DirectorySeparatorChar) + 1, Files(j).Length - 1 - Files(j).LastIndexOf(Path.DirectorySeparatorChar)))
                            Next
                        End If
                    Next
                Else
                    ' Without a comma, the whole bracketed text is the single search pattern.
                    Dim Files As String() = System.IO.Directory.GetFiles(Me.txtROMFolder.Text, cbROMType.SelectedItem.ToString.Substring(cbROMType.SelectedItem.ToString.IndexOf("(") + 1, cbROMType.SelectedItem.ToString.IndexOf(")") - cbROMType.SelectedItem.ToString.IndexOf("(") - 1))

                    If Files.Length > 0 Then
                        For j = 0 To Files.Length - 1
                            Me.lstRoms.Items.Add(Files(j).Substring(Files(j).LastIndexOf(Path.DirectorySeparatorChar) + 1, Files(j).Length - 1 - Files(j).LastIndexOf(Path.DirectorySeparatorChar)))
                        Next
                    End If
                End If

            End If

        End If

        ' Proceed needs both selections, a folder and at least one listed file; the two combo
        ' handlers repeat this same test.
        If ((Me.cbInjector.SelectedIndex <> -1) And (Me.cbROMType.SelectedIndex <> -1) And (Me.txtROMFolder.Text <> "") And (Me.lstRoms.Items.Count <> 0)) Then
            btnProceed.Enabled = True
        Else
            btnProceed.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the current ROM folder into the rompath section, but only when the config file found
    ''' at load time still exists.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If File.Exists(strRutaConfigXML) Then
            Dim fConfigXML As New System.IO.FileInfo(strRutaConfigXML)
            Dim fConfigXMLini As New IniFileReader(fConfigXML.FullName)

            If fConfigXML.Exists Then
                fConfigXMLini.SetIniValue("rompath", "path", strRutaROMs)

                fConfigXMLini.OutputFilename = fConfigXML.FullName
                ' OutputFilename was set from FullName on the line above, so Save writes back to
                ' the same file that was read.
                If fConfigXMLini.OutputFilename <> Nothing Then
                    fConfigXMLini.Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every failure here (missing config, mismatched or empty sections, missing injector) shows a
    ''' message and then End stops the application at once, so the rest of the form never runs with
    ''' half-loaded data.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ROMtype As Object
        Dim nItem As Byte
        Dim strInjector As String

        bFormLoading = True
        If System.IO.File.Exists(Application.StartupPath + "\GCDOLconfig.xml") Then
            strRutaConfigXML = Application.StartupPath + "\GCDOLconfig.xml"
            strRutaInicioApp = Application.StartupPath
            Dim fConfigXML As New System.IO.FileInfo(strRutaConfigXML)
            Dim fConfigXMLini As New IniFileReader(fConfigXML.FullName, True)

            If fConfigXML.Exists Then
                strRutaROMs = fConfigXMLini.GetIniValue("rompath", "path")
                ' intDelay is the number of milliseconds btnProceed_Click sleeps after feeding a
                ' file to a type 1 injector.
                intDelay = fConfigXMLini.GetIniValue("delay", "delay")

                datosTiposROM = fConfigXMLini.AllValuesInSection("romtypes")
                datosKeysInyectores = fConfigXMLini.AllKeysInSection("injectors")

                ' ROM type n belongs to injector n, so both sections must have the same nonzero
                ' count: three romtypes and three injectors pass; three and two end the
                ' application.
                If datosTiposROM.Count = datosKeysInyectores.Count And datosKeysInyectores.Count <> 0 And datosTiposROM.Count <> 0 Then
                    For Each ROMtype In datosTiposROM
                        Me.cbROMType.Items.Add(ROMtype)
                    Next

                    ' One row per injector key, filled in key order, which is also the order
                    ' cbInjector gets its items, so row n describes combo item n.
                    ReDim TiposInyectores(datosKeysInyectores.Count - 1, 1)

                    nItem = 0
                    datosValuesInyectores = fConfigXMLini.AllValuesInSection("injectors")

                    For Each ROMtype In datosKeysInyectores
                        strInjector = fConfigXMLini.GetIniValue("injectors", CStr(ROMtype))
                        ' Each injector executable must be in the injectors subfolder under the
                        ' startup path; the first missing one ends the application.
                        If System.IO.File.Exists(Application.StartupPath + "\injectors\" + strInjector) Then
                            Me.cbInjector.Items.Add(strInjector)
                        Else
                            MessageBox.Show("Some injectors/DOL creators doesn't exist! Verify 'injectors' folder or GCDOLconfig.xml file.", "Application error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End
                        End If
                        TiposInyectores(nItem, 0) = fConfigXMLini.GetCustomIniAttribute("injectors", CStr(ROMtype), "injectionType")
                        ' targetbin is stored only when renamebin is "1"; otherwise column 1 stays
                        ' Nothing, which btnProceed_Click reads as "no bin copy".
                        If fConfigXMLini.GetCustomIniAttribute("injectors", CStr(ROMtype), "renamebin") = "1" Then
                            TiposInyectores(nItem, 1) = fConfigXMLini.GetCustomIniAttribute("injectors", CStr(ROMtype), "targetbin")
                        End If
                        nItem = nItem + 1
                    Next

                    ' Both assignments raise SelectedIndexChanged; because bFormLoading is still
                    ' True, neither handler copies its index to the other box.
                    Me.cbROMType.SelectedIndex = 0
                    Me.cbInjector.SelectedIndex = 0
                Else
                    MessageBox.Show("ROM types and number of injectors in config file (GCDOLconfig.xml) don't match or sections are empty!", "Application error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
            End If
        Else
            MessageBox.Show("Config file (GCDOLconfig.xml) missing...", "Application error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
        ' This is reached only on success; every failure path has already ended the application.
        bFormLoading = False
    End Sub

    ''' <summary>
    ''' Keeps the injector at the same index as the ROM type, then relists the folder for the new
    ''' type's patterns.
    ''' </summary>
    Private Sub cbROMType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbROMType.SelectedIndexChanged
        Dim i As Byte
        Dim j As Integer
        Dim NombresStringCad() As String
        Dim strSelected As String = ""

        If Not bFormLoading Then
            ' This raises cbInjector_SelectedIndexChanged, which assigns the same index back to
            ' cbROMType; because that index does not change, no further event fires and the pair
            ' does not loop.
            cbInjector.SelectedIndex = cbROMType.SelectedIndex
        End If

        ' As in btnBrowse_Click, the list is reloaded only when the folder exists.
        If Directory.Exists(Me.txtROMFolder.Text) Then
            If Me.cbROMType.SelectedIndex <> -1 Then

                Me.lstRoms.Items.Clear()
                strSelected = cbROMType.SelectedItem.ToString.Substring(cbROMType.SelectedItem.ToString.IndexOf("(") + 1, cbROMType.SelectedItem.ToString.IndexOf(")") - cbROMType.SelectedItem.ToString.IndexOf("(") - 1)

                If strSelected.IndexOf(",") <> -1 Then
                    NombresStringCad = strSelected.Split(",")

                    For i = 0 To NombresStringCad.Length - 1

                        Dim Files As String() = System.IO.Directory.GetFiles(Me.txtROMFolder.Text, NombresStringCad(i))

                        If Files.Length > 0 Then
                            For j = 0 To Files.Length - 1
                                Me.lstRoms.Items.Add(Files(j).Substring(Files(j).LastIndexOf(Path.DirectorySeparatorChar) + 1, Files(j).Length - 1 - Files(j).LastIndexOf(Path.DirectorySeparatorChar)))
                            Next
                        End If
                    Next
                Else
                    Dim Files As String() = System.IO.Directory.GetFiles(Me.txtROMFolder.Text, cbROMType.SelectedItem.ToString.Substring(cbROMType.SelectedItem.ToString.IndexOf("(") + 1, cbROMType.SelectedItem.ToString.IndexOf(")") - cbROMType.SelectedItem.ToString.IndexOf("(") - 1))

                    If Files.Length > 0 Then
                        For j = 0 To Files.Length - 1
                            Me.lstRoms.Items.Add(Files(j).Substring(Files(j).LastIndexOf(Path.DirectorySeparatorChar) + 1, Files(j).Length - 1 - Files(j).LastIndexOf(Path.DirectorySeparatorChar)))
                        Next
                    End If
                End If
            End If
        End If

        ' When cbInjector_SelectedIndexChanged runs from the sync above, its Proceed test still
        ' sees the old list; this test runs after the relisting, so it decides the final state.
        If ((Me.cbInjector.SelectedIndex <> -1) And (Me.cbROMType.SelectedIndex <> -1) And (Me.txtROMFolder.Text <> "") And (Me.lstRoms.Items.Count <> 0)) Then
            btnProceed.Enabled = True
        Else
            btnProceed.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A user choice here moves cbROMType to the same index, which relists the files and repeats
    ''' the Proceed test with the new list.
    ''' </summary>
    Private Sub cbInjector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInjector.SelectedIndexChanged
        If ((Me.cbInjector.SelectedIndex <> -1) And (Me.cbROMType.SelectedIndex <> -1) And (Me.txtROMFolder.Text <> "") And (Me.lstRoms.Items.Count <> 0)) Then
            btnProceed.Enabled = True
        Else
            btnProceed.Enabled = False
        End If
        If Not bFormLoading Then
            cbROMType.SelectedIndex = cbInjector.SelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Runs every listed file through the selected injector on the UI thread and advances the
    ''' progress bar once per file; Proceed stays hidden until the loop ends.
    ''' </summary>
    Private Sub btnProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceed.Click
        Dim i As Integer
        Dim intInjectionType As Integer = 0
        Dim ProcessID As Integer
        Dim bRenameDOL As Boolean = False
        Dim strError As String = ""
        Dim bDOLCreado As Boolean

        btnProceed.Visible = False
        prgProgress.Visible = True
        prgProgress.Maximum = Me.lstRoms.Items.Count
        prgProgress.Value = 0
        prgProgress.Refresh()

        ' Column 0 is the injectionType text; 1 selects the piped cmd session below, and any other
        ' value uses Shell.
        intInjectionType = TiposInyectores(cbInjector.SelectedIndex, 0)

        If Not IsNothing(TiposInyectores(cbInjector.SelectedIndex, 1)) Then
            bRenameDOL = True
        End If

        For i = 0 To Me.lstRoms.Items.Count - 1
            bDOLCreado = False
            If intInjectionType = 1 Then

                If bRenameDOL Then
                    ' The ROM's extension selects a bin in the injectors folder, e.g. "game.smc"
                    ' selects "smc.bin", which is copied over the targetbin name with overwrite;
                    ' with no such bin the current target is left as it is.
                    If File.Exists(Application.StartupPath + "\injectors\" + Me.lstRoms.Items(i).ToString.Substring(Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1, Me.lstRoms.Items(i).ToString.Length - (Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1)) + ".bin") Then
                        File.Copy(Application.StartupPath + "\injectors\" + Me.lstRoms.Items(i).ToString.Substring(Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1, Me.lstRoms.Items(i).ToString.Length - (Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1)) + ".bin", Application.StartupPath + "\injectors\" + TiposInyectores(cbInjector.SelectedIndex, 1), True)
                    End If
                End If

                ' A hidden cmd.exe with redirected streams: the code types commands into its input
                ' instead of passing arguments.
                Dim procByBatShell As New System.Diagnostics.Process()
                procByBatShell.StartInfo.FileName = "cmd.exe"
                procByBatShell.StartInfo.UseShellExecute = False
                procByBatShell.StartInfo.CreateNoWindow = True
                procByBatShell.StartInfo.RedirectStandardInput = True
                procByBatShell.StartInfo.RedirectStandardOutput = True
                procByBatShell.StartInfo.RedirectStandardError = True

                procByBatShell.Start()

                Dim myInput As IO.StreamWriter = procByBatShell.StandardInput
                Dim myOutput As IO.StreamReader = procByBatShell.StandardOutput
                Dim myError As IO.StreamReader = procByBatShell.StandardError

                ' AutoFlush sends each Write to cmd at once instead of holding it until the writer
                ' is closed.
                myInput.AutoFlush = True

                myInput.Write("cd """ + Application.StartupPath + "\injectors\""")
                myInput.Write(Environment.NewLine)

                ' Runs the injector from the injectors folder on the quoted full ROM path.
                myInput.Write(cbInjector.SelectedItem & " " & """" & txtROMFolder.Text & "\" & Me.lstRoms.Items(i).ToString & """" & Environment.NewLine)
                ' Next input line after the injector starts: the ROM name with its extension
                ' replaced by "dol" and spaces turned into underscores, e.g. "my game.smc" gives
                ' "my_game.dol".
                myInput.Write(Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1).Replace(" ", "_") + "dol" + Environment.NewLine)

                If procByBatShell.HasExited = False Then
                    ' There is no wait for exit; if intDelay is shorter than the injector's run,
                    ' the .dol is not there yet and the move below fails into strError.
                    System.Threading.Thread.Sleep(intDelay) ' wait for DOL maker finishes and process not hangs !!

                    ' Clear if previous DOL file exists and the injector's new one is there to replace it
                    If File.Exists(Application.StartupPath + "\injectors\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1).Replace(" ", "_") + "dol") And File.Exists(txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1) + "dol") Then
                        File.Delete(txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1) + "dol")
                    End If

                    Try
                        ' Moves injectors\my_game.dol to the ROM folder under the name that keeps
                        ' its spaces, e.g. "my game.dol"; only the last failure message is kept,
                        ' but any failure changes the final message.
                        File.Move(Application.StartupPath + "\injectors\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1).Replace(" ", "_") + "dol", txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1) + "dol")
                        bDOLCreado = True
                    Catch ex As Exception
                        strError = ex.Message
                    End Try
                    ' cmd is still waiting for input at this point, so it is killed rather than
                    ' waited on.
                    procByBatShell.Kill()
                End If
                ' The streams and the Process object are closed on both paths, including the one
                ' where cmd had already exited and Kill was skipped.
                myInput.Close()
                myOutput.Close()
                myError.Close()
                procByBatShell.Close()
            Else
                ' Shell runs hidden and waits up to 100000 ms (100 s); it returns 0 only when the
                ' injector has finished. The output name keeps its spaces here, and no error reaches
                ' strError.
                ProcessID = Shell("""" + Application.StartupPath + "\injectors\" + cbInjector.SelectedItem + """ """ + txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString + """ """ + txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1) + "dol" + """", AppWinStyle.Hide, True, 100000)
                ' Only the file's existence is checked, so a .dol left over from an earlier run
                ' also counts as created.
                bDOLCreado = (ProcessID = 0) And File.Exists(txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString.Substring(0, Me.lstRoms.Items(i).ToString.LastIndexOf(".") + 1) + "dol")
            End If


            prgProgress.Increment(1)
            prgProgress.Refresh()

            If chkDelete.Checked And bDOLCreado Then
                ' A ROM is deleted only when its DOL was made in this run.
                File.Delete(txtROMFolder.Text + "\" + Me.lstRoms.Items(i).ToString)
            End If

        Next
        btnProceed.Visible = True
        prgProgress.Visible = False
        ' Only a failed move in the type 1 path sets strError, so a run that uses only Shell
        ' always ends with the completion message.
        If strError <> "" Then
            MessageBox.Show("Some error occured, DOL files may have not been created !", "Application error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("DOL creation complete !!", "Application message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' The list is cleared because its files were deleted, all but those whose DOL was not made.
        If chkDelete.Checked Then Me.lstRoms.Items.Clear()
    End Sub

End Class
