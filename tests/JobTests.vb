Imports System.Drawing
Imports System.IO
Imports Xunit.Abstractions
Imports Xunit.Sdk

''' <summary>
''' One test a job of ../shared/JOBS.md, through the program's own main form. They run in the order
''' of their names, so that Exit comes last.
''' </summary>
<TestCaseOrderer("GJ_PSSG_Utility.Tests.ByNameOrderer", "GJPSSGUtility.Tests")>
Public Class JobTests

    ''' <summary>
    ''' Checks what the first start through Main left behind: four tabs, the welcome picture and
    ''' text, and the last file reopened and loaded.
    ''' </summary>
    <Fact>
    Public Sub Job01_StartShowsTheWelcomeAndReopensTheLastFile()
        Run(Sub(f)
                Assert.Equal({"Welcome", "Information", "Sections", "Textures"}, f.tabMain.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
                Assert.NotNull(f.BackgroundImage)
                Assert.StartsWith("Click 'Browse...'", f.Label5.Text)
                Assert.Equal(FirstFile, f.txtPath.Text)
                Assert.Equal("The PSSG file was successfully loaded.", f.lblStatus.Text)
            End Sub)
        ' RunProgram empties both game path settings and writes GridFolder as the registry install
        ' location, so this passing shows the start filled the empty setting from the registry;
        ' the other path has no such source and stays empty.
        Assert.Equal(GridFolder, GJ_PSSG_Utility.My.MySettings.Default.GridGamePath)
        Assert.Equal("", GJ_PSSG_Utility.My.MySettings.Default.DirtGamePath)
    End Sub

    <Fact>
    Public Sub Job02_OpenFillsTheListsAndNamesTheGame()
        ' Open returns the texts of any message boxes, so an empty list means the file loaded
        ' without a dialog.
        Assert.Empty(Open(CopyOf("grid.pssg")))
        Run(Sub(f)
                Assert.Equal({"car_body.tga", "car_wheel.tga"}, f.lstTextureList.Items.Cast(Of String)())
                Assert.Equal(5, f.lstAllSections.Items.Count)
                ' The used sections come in file order, with texture, textureimageblock and
                ' textureimageblockdata repeated once per texture; the eight entries hold five
                ' distinct names, the count expected in lstAllSections.
                Assert.Equal({"pssgdatabase", "library", "texture", "textureimageblock", "textureimageblockdata", "texture", "textureimageblock", "textureimageblockdata"},
                             f.lstUsedSections.Items.Cast(Of Object)().Select(Function(o) o.ToString()))
                ' The game label depends on the file that was opened, as the second file shows
                ' below.
                Assert.Equal("Game: GRID", f.lblGame.Text)
            End Sub)
        Assert.Empty(Open(CopyOf("dirt.pssg")))
        Run(Sub(f)
                Assert.Equal("Game: DiRT", f.lblGame.Text)
                Assert.Equal(2, f.lstTextureList.Items.Count)
            End Sub)
        Dim strDamaged As String = CopyOf("grid.pssg")
        ' Keeping only the first 300 bytes cuts the file short enough that the load reports
        ' exactly one message.
        File.WriteAllBytes(strDamaged, File.ReadAllBytes(strDamaged).Take(300).ToArray())
        Assert.Equal({"Unable to read this PSSG file."}, Open(strDamaged))
        Dim strCut As String = CopyOf("grid.pssg")
        ' The last texture's data runs 8 bytes past the end of the file.
        File.WriteAllBytes(strCut, File.ReadAllBytes(strCut).Reverse().Skip(8).Reverse().ToArray())
        ' Dropping just the last 8 bytes still loads silently and keeps both textures, so a final
        ' data block that runs past the end is tolerated.
        Assert.Empty(Open(strCut))
        Run(Sub(f) Assert.Equal(2, f.lstTextureList.Items.Count))
    End Sub

    <Fact>
    Public Sub Job03_SectionsListTheSubSectionsOfTheSelectedSection()
        Open(CopyOf("grid.pssg"))
        Run(Sub(f)
                ' Index 2 is the first texture entry in lstUsedSections; selecting it fills
                ' grdData with that section's sub headings.
                f.lstUsedSections.SelectedIndex = 2
                ' The grid's trailing new-row placeholder is skipped so only real heading rows are
                ' counted.
                Dim colNames = f.grdData.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                ' One row is expected per sub heading of the texture section in g_objFormat.
                Assert.Equal(g_objFormat.Sections("texture").GetSubHeadingsCollection.Count, colNames.Count)
                Assert.Contains("width", colNames)
                Assert.Contains("numbermipmaplevels", colNames)
            End Sub)
    End Sub

    <Fact>
    Public Sub Job04_ExtractWritesADdsFilePerTextureAndTheOriginal()
        Dim strFile As String = CopyOf("grid.pssg")
        Open(strFile)
        ' Extract ends with a single confirmation message and writes its files into the folder
        ' FilesFolder names beside the PSSG file.
        Assert.Equal({"PSSG File has been extracted."}, Run(Sub(f) f.btnExtract.PerformClick()))
        Dim bytDDS As Byte() = File.ReadAllBytes(Path.Combine(FilesFolder(strFile), "car_body.dds"))
        ' A 128-byte DDS header plus 64 by 32 DXT1 pixels at half a byte each: 128 + 2048 / 2 =
        ' 1152 bytes.
        Assert.Equal(128 + 64 * 32 \ 2, bytDDS.Length)
        Assert.Equal("DDS ", System.Text.Encoding.ASCII.GetString(bytDDS, 0, 4))
        ' These are the standard DDS header offsets: height at 12, width at 16, mipmap count at 28
        ' and the four-character code at 84.
        Assert.Equal(32, BitConverter.ToInt32(bytDDS, 12))
        Assert.Equal(64, BitConverter.ToInt32(bytDDS, 16))
        Assert.Equal(1, BitConverter.ToInt32(bytDDS, 28))
        Assert.Equal("DXT1", System.Text.Encoding.ASCII.GetString(bytDDS, 84, 4))
        Assert.True(File.Exists(Path.Combine(FilesFolder(strFile), "car_wheel.dds")))
        ' Extract also keeps a byte-identical copy of the PSSG file, named with _orig appended,
        ' which Restore later copies back.
        Assert.Equal(File.ReadAllBytes(strFile), File.ReadAllBytes(Path.Combine(FilesFolder(strFile), "grid.pssg_orig")))
        ' Emptying the path box is enough for Extract to refuse with a message.
        Assert.Equal({"No PSSG File has been selected yet."}, Run(Sub(f)
                                                                     f.txtPath.Text = ""
                                                                     f.btnExtract.PerformClick()
                                                                 End Sub))
    End Sub

    <Fact>
    Public Sub Job05_ImportOfTheUnchangedFilesGivesTheSameFile()
        Dim strFile As String = CopyOf("grid.pssg")
        Open(strFile)
        ' Import before any extract fails because the files folder does not exist yet.
        Assert.Equal({"Unable to find the PSSG Files Folder, have you Extracted?"}, Run(Sub(f) f.btnImport.PerformClick()))
        Run(Sub(f) f.btnExtract.PerformClick())
        Assert.Equal({"PSSG File has been updated."}, Run(Sub(f) f.btnImport.PerformClick()))
        ' Importing the unchanged extracted files must rebuild the file byte for byte.
        Assert.Equal(File.ReadAllBytes(Path.Combine(DataFolder, "grid.pssg")), File.ReadAllBytes(strFile))
        ' Height and depth take the width's ID, 30, in the headings and in each texture's children.
        Dim strSameIDs As String = CopyOf("grid.pssg")
        ' BitConverter.ToString gives hex pairs joined by dashes, so each Replace matches a
        ' four-byte big-endian 31 or 32 followed by a byte below 0x10 and turns it into 30.
        Dim strHex As String = BitConverter.ToString(File.ReadAllBytes(strSameIDs)).Replace("00-00-00-1F-00-00-00-0", "00-00-00-1E-00-00-00-0").Replace("00-00-00-20-00-00-00-0", "00-00-00-1E-00-00-00-0")
        ' Splitting on the dashes and parsing each pair turns the edited text back into bytes of
        ' the same length.
        Dim bytSameIDs As Byte() = strHex.Split("-"c).Select(Function(h) Convert.ToByte(h, 16)).ToArray()
        File.WriteAllBytes(strSameIDs, bytSameIDs)
        Assert.Empty(Open(strSameIDs))
        Run(Sub(f) f.btnExtract.PerformClick())
        Assert.Equal({"PSSG File has been updated."}, Run(Sub(f) f.btnImport.PerformClick()))
        ' Even with three headings sharing one ID, the round trip must leave the file unchanged.
        Assert.Equal(bytSameIDs, File.ReadAllBytes(strSameIDs))
    End Sub

    <Fact>
    Public Sub Job05_ImportOfALargerTextureGivesAFileThatOpensAgain()
        ' Twice the 1024 bytes of the original car_body data; i Mod 251 keeps each value within a
        ' Byte.
        Dim bytLarger As Byte() = Enumerable.Range(0, 2048).Select(Function(i) CByte(i Mod 251)).ToArray()
        ' The file must grow to take the larger data, open again, and give all 2048 bytes back.
        Assert.Equal(bytLarger, ImportAndExtractAgain(CopyOf("grid.pssg"), bytLarger))
    End Sub

    <Fact>
    Public Sub Job05_ImportOfASmallerTextureKeepsTheOriginalSizeZeroPadded()
        Dim strFile As String = CopyOf("grid.pssg")
        Dim bytSmaller As Byte() = Enumerable.Repeat(CByte(&H5A), 512).ToArray()
        ' 512 bytes of 0x5A come back followed by 512 zero bytes, filling the original 1024-byte
        ' slot.
        Assert.Equal(bytSmaller.Concat(New Byte(511) {}), ImportAndExtractAgain(strFile, bytSmaller))
        ' A smaller texture does not shrink the PSSG file.
        Assert.Equal(New FileInfo(Path.Combine(DataFolder, "grid.pssg")).Length, New FileInfo(strFile).Length)
    End Sub

    ''' <summary>
    ''' Extracts the file, puts p_bytData after the header of car_body.dds, imports, opens the file
    ''' again and extracts it again; returns the data of car_body.dds then.
    ''' </summary>
    Private Function ImportAndExtractAgain(ByVal p_strFile As String, ByVal p_bytData As Byte()) As Byte()
        ' FilesFolder only derives the path, so it can be worked out before the folder exists.
        Dim strDDS As String = Path.Combine(FilesFolder(p_strFile), "car_body.dds")
        Open(p_strFile)
        Run(Sub(f) f.btnExtract.PerformClick())
        ' Keeps the extracted 128-byte DDS header and puts the given bytes after it in place of
        ' the texture data.
        File.WriteAllBytes(strDDS, File.ReadAllBytes(strDDS).Take(128).Concat(p_bytData).ToArray())
        Assert.Equal({"PSSG File has been updated."}, Run(Sub(f) f.btnImport.PerformClick()))
        ' The imported file must load again without any message.
        Assert.Empty(Open(p_strFile))
        ' Deleting the edited DDS ensures the bytes read below come from the second extract and
        ' not from the file written here.
        File.Delete(strDDS)
        Run(Sub(f) f.btnExtract.PerformClick())
        ' Skip(128) drops the DDS header, leaving only the texture data.
        Return File.ReadAllBytes(strDDS).Skip(128).ToArray()
    End Function

    <Fact>
    Public Sub Job06_RestoreCopiesTheOriginalBack()
        Dim strFile As String = CopyOf("grid.pssg")
        Open(strFile)
        Run(Sub(f) f.btnExtract.PerformClick())
        ' Overwriting the file with three bytes makes any later match with the data copy come from
        ' Restore.
        File.WriteAllBytes(strFile, New Byte() {1, 2, 3})
        Assert.Equal({"PSSG File was restored."}, Run(Sub(f) f.btnRestore.PerformClick()))
        Assert.Equal(File.ReadAllBytes(Path.Combine(DataFolder, "grid.pssg")), File.ReadAllBytes(strFile))
        ' After restoring, the form has reloaded the file and shows both textures again.
        Run(Sub(f) Assert.Equal(2, f.lstTextureList.Items.Count))
        File.Delete(Path.Combine(FilesFolder(strFile), "grid.pssg_orig"))
        ' Without the _orig copy, Restore reports that the original is missing.
        Assert.Equal({"Unable to restore the original PSSG File as it was missing."}, Run(Sub(f) f.btnRestore.PerformClick()))
    End Sub

    <Fact>
    Public Sub Job07_PreviewShowsTheExtractedTexture()
        Open(CopyOf("grid.pssg"))
        ' Selecting a texture before extracting only shows a message.
        Assert.Equal({"You will need to extract the files first before you can preview"}, Run(Sub(f) f.lstTextureList.SelectedIndex = 0))
        Run(Sub(f)
                f.btnExtract.PerformClick()
                ' Setting -1 first makes the following 0 a change of selection, so the selection
                ' event fires again now that the DDS files exist.
                f.lstTextureList.SelectedIndex = -1
                f.lstTextureList.SelectedIndex = 0
                Dim bmpPreview As Bitmap = f.picDDS.Image
                ' The car_body preview is 64 by 32, with red at (10, 20) and black at (50, 20).
                Assert.Equal(New Size(64, 32), bmpPreview.Size)
                Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), bmpPreview.GetPixel(10, 20).ToArgb())
                Assert.Equal(Color.Black.ToArgb(), bmpPreview.GetPixel(50, 20).ToArgb())
            End Sub)
    End Sub

    <Fact>
    Public Sub Job08_ClickOnThePreviewOpensThePictureWindow()
        Open(CopyOf("grid.pssg"))
        Run(Sub(f)
                f.btnExtract.PerformClick()
                f.lstTextureList.SelectedIndex = 1
                ' OnClick is protected, so it is called through reflection to raise the picture
                ' box's Click event as a user click would.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.picDDS, {EventArgs.Empty})
                ' Single fails unless exactly one picture window is open.
                Dim frmPic As frmPicture = Application.OpenForms.OfType(Of frmPicture)().Single()
                Assert.Equal("PSSG Utility - Picture - car_wheel.dds", frmPic.Text)
                ' The car_wheel picture is 32 by 32 and blue at (5, 5).
                Assert.Equal(New Size(32, 32), frmPic.picPicture.Image.Size)
                Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), CType(frmPic.picPicture.Image, Bitmap).GetPixel(5, 5).ToArgb())
                ' Closing the window here stops it staying open into later tests.
                frmPic.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Job09_ViewFilesHandsTheFolderOnOnceExtracted()
        Dim strFile As String = CopyOf("grid.pssg")
        Open(strFile)
        ' Before extracting, View Files reports that the folder is missing and opens nothing.
        Assert.Equal({"Unable to find the PSSG Files Folder, have you Extracted?"}, Run(Sub(f) f.btnPSSGFilesFolder.PerformClick()))
        Run(Sub(f) f.btnExtract.PerformClick())
        ' Once extracted, the folder is handed to xdg-open with a trailing slash.
        Assert.Equal(FilesFolder(strFile) & "/", OpenerSaw(Sub(f) f.btnPSSGFilesFolder.PerformClick()))
    End Sub

    ''' <summary>
    ''' Runs p_objStep with an xdg-open of the test's own first on PATH; returns what that was asked
    ''' to open, or Nothing when it was not started within ten seconds.
    ''' </summary>
    Private Function OpenerSaw(ByVal p_objStep As Action(Of frmMain)) As String
        ' A fresh folder holds the replacement xdg-open script and the file it writes its
        ' arguments to.
        Dim strFolder As String = NewFolder()
        Dim strSeen As String = Path.Combine(strFolder, "seen")
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The script writes its arguments to a .part file and then renames it, so the polling
        ' below never reads a half-written file.
        File.WriteAllText(Path.Combine(strFolder, "xdg-open"), String.Format("#!/bin/sh{0}printf '%s' ""$*"" > '{1}.part' && mv '{1}.part' '{1}'{0}", vbLf, strSeen))
        ' The script must be executable to be found and run from PATH.
        Process.Start("chmod", "+x " & Path.Combine(strFolder, "xdg-open")).WaitForExit()
        ' Putting the folder first on PATH makes any xdg-open the program starts resolve to this
        ' script.
        Environment.SetEnvironmentVariable("PATH", strFolder & ":" & strPath)
        Try
            Run(p_objStep)
            ' 200 tries of 50 ms give the ten seconds the summary names.
            For intTry As Integer = 1 To 200
                If File.Exists(strSeen) Then Return File.ReadAllText(strSeen)
                Threading.Thread.Sleep(50)
            Next
            Return Nothing
        Finally
            ' PATH is put back even when the step or an assertion throws.
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
    End Function

    <Fact>
    Public Sub Job10_PlayGameStartsTheGameOrRaisesTheRunningOne()
        Open(CopyOf("dirt.pssg"))
        ' With the Dirt path emptied, Play Game refuses with a message for the dirt file.
        Assert.Equal({"Unable to play the game due to the Dirt game path not being specified."}, Run(Sub(f)
                                                                                                      GJ_PSSG_Utility.My.MySettings.Default.DirtGamePath = ""
                                                                                                      f.btnPlayGame.PerformClick()
                                                                                                  End Sub))
        Open(CopyOf("grid.pssg"))
        Try
            ' With the Grid path set at start, Play Game starts the game without any message.
            Assert.Empty(Run(Sub(f) f.btnPlayGame.PerformClick()))
            Dim objGame As Process = Nothing
            ' Polls up to 100 times at 50 ms, five seconds, for the game process to appear.
            For intTry As Integer = 1 To 100
                objGame = Process.GetProcessesByName("GRID").SingleOrDefault()
                If objGame IsNot Nothing Then Exit For
                Threading.Thread.Sleep(50)
            Next
            ' The program raises a started game's priority to High.
            Assert.Equal(ProcessPriorityClass.High, objGame.PriorityClass)
            ' Lowering the priority makes the second press's effect visible.
            objGame.PriorityClass = ProcessPriorityClass.Normal
            Assert.Empty(Run(Sub(f) f.btnPlayGame.PerformClick()))
            ' The same process ID means the second press started no new game but found the running
            ' one.
            Assert.Equal(objGame.Id, Process.GetProcessesByName("GRID").Single().Id)
            ' Process caches what it reads, so Refresh is needed before reading the priority
            ' again.
            objGame.Refresh()
            ' Finding the running game sets its priority back to High.
            Assert.Equal(ProcessPriorityClass.High, objGame.PriorityClass)
            objGame.Kill()
            objGame.WaitForExit()
            ' With ImportPlayGame on, an import after the game was killed starts it again.
            Run(Sub(f)
                    GJ_PSSG_Utility.My.MySettings.Default.ImportPlayGame = True
                    f.btnExtract.PerformClick()
                    f.btnImport.PerformClick()
                    GJ_PSSG_Utility.My.MySettings.Default.ImportPlayGame = False
                End Sub)
            ' Exactly one game process must be running afterwards.
            Assert.Single(Process.GetProcessesByName("GRID"))
        Finally
            ' Any game process left over is killed even when an assertion fails.
            For Each objGame As Process In Process.GetProcessesByName("GRID")
                objGame.Kill()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Job11_SettingsStoresOnOKAndKeepsOnCancel()
        Dim strFolder As String = NewFolder()
        ' The settings dialog is passed to the second action instead of being closed.
        Run(Sub(f) f.SettingsToolStripMenuItem.PerformClick(),
            Sub(d)
                Dim frmSet As frmSettings = d
                ' The dialog shows the Grid path filled at start.
                Assert.Equal(GridFolder, frmSet.txtGridPath.Text)
                frmSet.txtDirtPath.Text = strFolder
                frmSet.btnOK.PerformClick()
            End Sub)
        ' OK stores the edited Dirt path in the settings.
        Assert.Equal(strFolder, GJ_PSSG_Utility.My.MySettings.Default.DirtGamePath)
        Run(Sub(f) f.SettingsToolStripMenuItem.PerformClick(),
            Sub(d)
                Dim frmSet As frmSettings = d
                frmSet.txtDirtPath.Text = "elsewhere"
                frmSet.btnCancel.PerformClick()
            End Sub)
        ' Cancel leaves the stored path as it was, not "elsewhere".
        Assert.Equal(strFolder, GJ_PSSG_Utility.My.MySettings.Default.DirtGamePath)
    End Sub

    <Fact>
    Public Sub Job12_AutoImportImportsAChangedDdsFile()
        Dim strFile As String = CopyOf("grid.pssg")
        Dim strDDS As String = Path.Combine(FilesFolder(strFile), "car_body.dds")
        Open(strFile)
        Run(Sub(f)
                ' AutoImport is switched on before extracting so the extracted DDS files are the
                ' ones checked for changes.
                GJ_PSSG_Utility.My.MySettings.Default.AutoImport = True
                f.btnExtract.PerformClick()
            End Sub)
        Dim bytDDS As Byte() = File.ReadAllBytes(strDDS)
        ' Offset 130 lies within the texture data after the 128-byte header.
        bytDDS(130) = &H1F
        File.WriteAllBytes(strDDS, bytDDS)
        Dim colMessages As List(Of String) = Run(Sub(f)
                                                     Dim datEnd As Date = Now.AddSeconds(20)
                                                     ' The step holds the UI thread, so DoEvents lets the
                                                     ' form handle the file change; the loop stops once
                                                     ' the PSSG file differs from the data copy or after
                                                     ' 20 seconds.
                                                     Do While File.ReadAllBytes(strFile).SequenceEqual(File.ReadAllBytes(Path.Combine(DataFolder, "grid.pssg"))) AndAlso Now < datEnd
                                                         Application.DoEvents()
                                                         Threading.Thread.Sleep(50)
                                                     Loop
                                                     ' AutoImport is switched off inside the step, on the
                                                     ' UI thread, before later tests run.
                                                     GJ_PSSG_Utility.My.MySettings.Default.AutoImport = False
                                                 End Sub)
        Assert.Equal({"PSSG File has been updated."}, colMessages)
        ' The DDS bytes from offset 128 to the end must appear unchanged inside the PSSG file.
        Assert.Contains(BitConverter.ToString(bytDDS, 128), BitConverter.ToString(File.ReadAllBytes(strFile)))
    End Sub

    <Fact>
    Public Sub Job13_AboutShowsTheTitleAndVersion()
        Dim strTitle As String = Nothing
        Run(Sub(f) f.AboutToolStripMenuItem.PerformClick(),
            Sub(d)
                Dim frmAb As frmAbout = d
                strTitle = frmAb.lblTitle.Text & " " & frmAb.lblVersion.Text
                frmAb.btnOK.PerformClick()
            End Sub)
        ' The title label and the version label joined by a space.
        Assert.Equal("PSSG Utility Version 1.0.0.0", strTitle)
    End Sub

    <Fact>
    Public Sub Job14_TheLinkHandsTheAddressToTheBrowser()
        ' OnLinkClicked is protected, so it is invoked through reflection with the label's first
        ' link; the address it carries must reach xdg-open.
        Assert.Equal("http://www.velvolin.example", OpenerSaw(Sub(f) GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lnkVelvoLin, {New LinkLabelLinkClickedEventArgs(f.lnkVelvoLin.Links(0))})))
    End Sub

    <Fact>
    Public Sub Job15_ExitClosesTheProgramAndSavesTheSettings()
        Run(Sub(f)
                GJ_PSSG_Utility.My.MySettings.Default.ImportPlayGame = True
                ' Exit closes the form from inside the step, ending the program's message loop.
                f.ExitToolStripMenuItem.PerformClick()
            End Sub)
        ' Joining the UI thread waits until the program has shut down and saved its settings.
        WaitForExit()
        ' Reload reads the stored settings again, so True shows the shutdown saved the value set
        ' in memory.
        GJ_PSSG_Utility.My.MySettings.Default.Reload()
        Assert.True(GJ_PSSG_Utility.My.MySettings.Default.ImportPlayGame)
    End Sub
End Class

''' <summary>Runs a class's tests in the order of their names.</summary>
Public Class ByNameOrderer
    Implements ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As ITestCase)(ByVal testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        ' Ordinary string order on the method names; the two-digit job numbers keep Job10 after
        ' Job09, and tests sharing a number sort by the rest of the name.
        Return testCases.OrderBy(Function(t) t.TestMethod.Method.Name)
    End Function
End Class
