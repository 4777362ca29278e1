Public Class frmMain

    Private Declare Function BringWindowToTop Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function IsIconic Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindowAsync Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    Private Const SW_HIDE As Integer = 0
    Private Const SW_SHOWNORMAL As Integer = 1
    Private Const SW_SHOWMINIMIZED As Integer = 2
    Private Const SW_SHOWMAXIMIZED As Integer = 3
    Private Const SW_SHOWNOACTIVATE As Integer = 4
    Private Const SW_RESTORE As Integer = 9
    Private Const SW_SHOWDEFAULT As Integer = 10

    Private m_bytDDSFile As Byte()
    Private Enum enmTabs
        Welcome
        Information
        Sections
        Textures
    End Enum
    Private Enum enmStatuses
        Welcome
        FileLoadedOkay
    End Enum

    Private m_strFileChanged As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetupGamePaths()
        Me.BackgroundImage = My.Resources.sky04
        g_objFormat.SetupFormat()
        Call UpdateStatus(enmStatuses.Welcome)

        txtPath.Text = My.Settings.LastPSSGFile
        If Debugger.IsAttached = True Then
            txtPath.Text = "D:\Personal\Programs\ELNEVEX PSSG Utility\ELNEVEX PSSG Utility\bin\Debug\bmw_tex_high_00.pssg"
            txtPath.Text = "D:\Personal\Programs\ELNEVEX PSSG Utility\ELNEVEX PSSG Utility\bin\Debug\Dirt\n12_tex_high_00.pssg"
            txtPath.Text = "C:\Program Files\Codemasters\GRID\cars\350\livery_00\textures_high\350_tex_high_00.pssg"
        End If
        If My.Computer.FileSystem.FileExists(txtPath.Text) Then
            Call ReadPSSGFile(txtPath.Text)
        End If

        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            Me.Text = Me.Text & " - v" & My.Application.Deployment.CurrentVersion.ToString()
        End If
    End Sub

    Private Sub btnExtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExtract.Click

        Dim intCount As Integer
        If txtPath.Text = "" Then
            MsgBox("No PSSG File has been selected yet.", MsgBoxStyle.Information)
            Return
        End If

        Dim objData As clsPSSGFile.clsDataStructure
        Dim bytData As Byte()
        Dim bytDDSData As Byte()
        Dim bytHeader As Byte()
        Dim objDDS As New clsDDSFile
        Dim objPSSG As New clsPSSGFile
        Dim strPath As String

        Call SetupPSSGFolder()

        For Each objData In g_colData
            If objData.Heading.ToLower <> "textureimageblockdata" Then
                Continue For
            End If
            intCount += 1

            bytData = objData.Values("value")
            ReDim bytDDSData(bytData.Length + 127)

            objDDS.dwHeight = objPSSG.GetValueFromCollection(intCount, "texture", "height", "value")
            objDDS.dwWidth = objPSSG.GetValueFromCollection(intCount, "texture", "width", "value")
            objDDS.dwFourCC = objPSSG.GetValueFromCollection(intCount, "texture", "texelformat", "value")
            objDDS.dwMipMapCount = objPSSG.GetValueFromCollection(intCount, "texture", "numbermipmaplevels", "value")

            bytHeader = objDDS.CreateDDSHeader()
            Array.Copy(bytHeader, 0, bytDDSData, 0, 128)

            Array.Copy(bytData, 0, bytDDSData, 128, bytData.Length)

            strPath = RenameExtension(objPSSG.GetValueFromCollection(intCount, "texture", "ef", "value"), "dds")
            My.Computer.FileSystem.WriteAllBytes(GetPSSGFilesFolderPath() & strPath, bytDDSData, False)
        Next

        Call SetupAutoImportCheck()
        MsgBox("PSSG File has been extracted.", MsgBoxStyle.Information)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Call ImportPSSGFiles()
    End Sub

    Private Function ImportPSSGFiles() As Boolean

        If txtPath.Text = "" Then
            MsgBox("No PSSG File has been selected yet.", MsgBoxStyle.Information)
            Return False
        End If

        Dim intNewDataSize As Integer = 0
        Dim strPath As String
        Dim objPSSG As New clsPSSGFile
        Dim intTotalSize As Integer
        Dim objData As clsPSSGFile.clsDataStructure
        Dim objSection, objHeader, objSubSection As clsPSSGFile.clsDataStructure
        Dim objSubHeader As clsPSSGFile.clsDataStructure
        Dim bytData As Byte()
        Dim bytData2 As Byte()
        Dim bytBack(), bytAll() As Byte

        bytBack = Nothing
        If My.Computer.FileSystem.DirectoryExists(GetPSSGFilesFolderPath) = False Then
            MsgBox("Unable to find the PSSG Files Folder, have you Extracted?", MsgBoxStyle.Exclamation)
            Return False
        End If
        'Get size of new PSSG File
        For Each strPath In My.Computer.FileSystem.GetFiles(GetPSSGFilesFolderPath())
            Dim objFileInfo As IO.FileInfo
            objFileInfo = My.Computer.FileSystem.GetFileInfo(strPath)
            If objFileInfo.Extension.ToLower = ".dds" Then
                intTotalSize = intTotalSize + objFileInfo.Length
            End If
        Next
        intTotalSize = intTotalSize + 10000000
        ReDim bytAll(intTotalSize)

        For Each objData In g_colData
            If objData.Heading.ToLower = "texture" Then
                intNewDataSize += 1
                strPath = RenameExtension(objPSSG.GetValueFromCollection(intNewDataSize, "texture", "ef", "value"), "dds")
                m_bytDDSFile = My.Computer.FileSystem.ReadAllBytes(GetPSSGFilesFolderPath() & strPath)
                Dim intOrigSize As Integer = objPSSG.GetValueFromCollection(intNewDataSize, "textureimageblock", "size", "value")
                If m_bytDDSFile.Length - 128 > intOrigSize Then
                    intOrigSize = m_bytDDSFile.Length - 128
                End If
                ReDim bytBack(intOrigSize - 1)

                Array.Copy(m_bytDDSFile, 128, bytBack, 0, m_bytDDSFile.Length - 128)

                objPSSG.SetValueFromCollection(intNewDataSize, "textureimageblock", "size", "value", intOrigSize)
                objPSSG.SetValueFromCollection(intNewDataSize, "textureimageblockdata", "", "value", bytBack)
                objPSSG.SetValueFromCollection(intNewDataSize, "textureimageblockdata", "", "size", intOrigSize + 4)
            End If
        Next


        'Join the saved sections together.
        Dim intCount As Integer = 0
        objHeader = g_colHeader.Item(1)
        For Each bytData2 In objHeader.Values
            Array.Copy(bytData2, 0, bytAll, intCount, bytData2.Length)
            intCount = intCount + bytData2.Length
        Next

        'LOOP THROUGH AND REBUILD THE NEW PSSG FILE 
        For Each objHeader In g_colHeadings
            'We have a new PSSG so just remove the length off the front of the name and the ID.

            'Get the ID of the heading
            bytData = BitConverter.GetBytes(objHeader.ID)
            Array.Reverse(bytData)
            Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
            intCount = intCount + bytData.Length

            'Get the Heading Length
            bytData = BitConverter.GetBytes(objHeader.Heading.Length)
            Array.Reverse(bytData)
            Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
            intCount = intCount + bytData.Length

            'Get the Heading
            bytData = System.Text.Encoding.ASCII.GetBytes(objHeader.Heading)
            Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
            intCount = intCount + bytData.Length

            'Get the number of sub headings
            Dim intSubCount As Integer = objHeader.GetSubHeadingsCollection.Count
            If objHeader.Heading.ToLower = "texture" Then
                intSubCount -= 1 'Remove the EF when creating a texture.
            End If
            If objHeader.Heading.ToLower = "datablock" Then
                intSubCount -= 1  'remove the ShaderInstance
            End If
            If objHeader.Heading.ToLower = "shaderinstance" Then
                intSubCount -= 1  'Remove the EF name
            End If
            If objHeader.Heading.ToLower = "cubemaptexture" Then
                intSubCount = 0
            End If
            bytData = BitConverter.GetBytes(intSubCount)
            Array.Reverse(bytData)
            Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
            intCount = intCount + bytData.Length

            For Each objSubHeader In objHeader.GetSubHeadingsCollection
                If objSubHeader.Heading.ToLower = "ef" Then
                    Continue For
                End If
                Dim intID As Integer = objSubHeader.ID
                Do While intID > 1000
                    intID = intID - 1000
                Loop

                bytData = BitConverter.GetBytes(intID)
                Array.Reverse(bytData)
                Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
                intCount = intCount + bytData.Length

                'Get the Heading Length
                bytData = BitConverter.GetBytes(objSubHeader.Heading.Length)
                Array.Reverse(bytData)
                Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
                intCount = intCount + bytData.Length

                'Get the Heading
                bytData = System.Text.Encoding.ASCII.GetBytes(objSubHeader.Heading)
                Array.Copy(bytData, 0, bytAll, intCount, bytData.Length)
                intCount = intCount + bytData.Length
            Next
        Next

        For Each objSection In g_colData
            For Each bytData2 In objSection.Values
                Array.Copy(bytData2, 0, bytAll, intCount, bytData2.Length)
                intCount = intCount + bytData2.Length
            Next

            If objSection.Heading.ToLower = "texture" Then
                intNewDataSize = intCount - 8
            End If

            For Each objSubSection In objSection.GetSubHeadingsCollection

                For Each bytData2 In objSubSection.Values
                    Array.Copy(bytData2, 0, bytAll, intCount, bytData2.Length)
                    intCount = intCount + bytData2.Length
                Next

            Next

            If objSection.Heading.ToLower = "textureimageblockdata" Then
                'Calculate the new size of the file.
                bytData = BitConverter.GetBytes(intCount - intNewDataSize - 4)
                Array.Reverse(bytData)
                Array.Copy(bytData, 0, bytAll, intNewDataSize, 4)
            End If
        Next

        'Calculate the new total file size
        bytData = BitConverter.GetBytes(intCount - 8)
        Array.Reverse(bytData)
        Array.Copy(bytData, 0, bytAll, 4, 4)
        Array.Resize(bytAll, intCount)
        My.Computer.FileSystem.WriteAllBytes(txtPath.Text, bytAll, False)

        If My.Settings.ImportPlayGame = True Then
            Call PlayGame()
        End If

        MsgBox("PSSG File has been updated.", MsgBoxStyle.Information)
    End Function

    Private Function SetupPSSGFolder() As Boolean
        Dim objFiles As IO.FileInfo

        objFiles = My.Computer.FileSystem.GetFileInfo(txtPath.Text)

        ' Create PSSG files folder to store extracted files in.
        If My.Computer.FileSystem.DirectoryExists(GetPSSGFilesFolderPath) = False Then
            My.Computer.FileSystem.CreateDirectory(GetPSSGFilesFolderPath)
        End If
        ' If original PSSG file does not exist add it to the folder.
        If My.Computer.FileSystem.FileExists(GetPSSGFilesFolderPath() & objFiles.Name & "_orig") = False Then
            My.Computer.FileSystem.CopyFile(txtPath.Text, GetPSSGFilesFolderPath() & objFiles.Name & "_orig", False)
        End If


        Return True

    End Function
    Private Function GetPSSGFilesFolderPath() As String
        Dim objFiles As IO.FileInfo
        Dim strReturn As String = ""

        If txtPath.Text <> "" Then
            objFiles = My.Computer.FileSystem.GetFileInfo(txtPath.Text)

            strReturn = My.Computer.FileSystem.GetParentPath(txtPath.Text) & "\" & _
                Mid(objFiles.Name, 1, objFiles.Name.Length - objFiles.Extension.Length) & "_pssgfiles\"
        End If
        Return strReturn
    End Function
    Private Function RenameExtension(ByVal p_strFile As String, ByVal p_strNewExtension As String) As String
        RenameExtension = Mid(p_strFile, 1, InStr(p_strFile, ".")) & p_strNewExtension
    End Function
    Private Function ReadPSSGFile(ByVal p_strPath As String)
        Dim intTextureID As Integer
        Dim objData As clsPSSGFile.clsDataStructure

        g_objPSSG = New clsPSSGFile
        g_objPSSG.PSSGFileData = My.Computer.FileSystem.ReadAllBytes(p_strPath)

        If Debugger.IsAttached = True Then
            g_objPSSG.ReadPSSGData()
        Else
            Try
                g_objPSSG.ReadPSSGData()
            Catch ex As Exception
                MsgBox("Unable to read this PSSG file.", MsgBoxStyle.Critical)
                Return False
            End Try
        End If
        lstAllSections.Items.Clear()
        For Each objData In g_objPSSG.GetHeadingsCollection
            lstAllSections.Items.Add(objData)
        Next

        lstUsedSections.Items.Clear()
        lstTextureList.Items.Clear()
        For Each objData In g_colData
            lstUsedSections.Items.Add(objData)
            If objData.Heading.ToLower = "texture" Then
                intTextureID += 1
                lstTextureList.Items.Add(g_objPSSG.GetValueFromCollection(intTextureID, "texture", "ef", "value"))
            End If
        Next


        lblGame.Text = "Game: " & IIf(g_blnDirtGame = True, "DiRT", "GRID")

        tabMain.SelectTab(enmTabs.Textures)

        picDDS.Image = Nothing
        Call SetupAutoImportCheck()
        My.Settings.LastPSSGFile = txtPath.Text
        Call UpdateStatus(enmStatuses.FileLoadedOkay)
        Return True
    End Function
    Private Function SetupAutoImportCheck() As Boolean

        If My.Settings.AutoImport = True Then
            If My.Computer.FileSystem.DirectoryExists(GetPSSGFilesFolderPath) Then
                FileSystemWatcher1.Path = GetPSSGFilesFolderPath()
                FileSystemWatcher1.EnableRaisingEvents = True
            Else
                FileSystemWatcher1.EnableRaisingEvents = False
            End If
        Else
            FileSystemWatcher1.EnableRaisingEvents = False
        End If
    End Function
    Private Sub lstAllSections_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAllSections.SelectedIndexChanged

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim objFile As New OpenFileDialog
        If Trim(txtPath.Text) <> "" Then
            objFile.InitialDirectory = My.Computer.FileSystem.GetParentPath(txtPath.Text)
        ElseIf My.Settings.GridGamePath <> "" Then
            objFile.InitialDirectory = My.Settings.GridGamePath
        ElseIf My.Settings.DirtGamePath <> "" Then
            objFile.InitialDirectory = My.Settings.DirtGamePath
        End If

        objFile.Filter = "PSSG files (*.pssg)|*.pssg|All files (*.*)|*.*"

        objFile.ShowDialog()
        If objFile.FileName <> "" Then
            txtPath.Text = objFile.FileName
            Call ReadPSSGFile(txtPath.Text)
        End If

    End Sub
    Private Function UpdateStatus(ByVal p_enmStatus As enmStatuses) As Boolean

        If p_enmStatus = enmStatuses.Welcome Then
            lblStatus.Text = "Waiting for PSSG file to be selected...click on the 'Browse...' button to select one."
        ElseIf p_enmStatus = enmStatuses.FileLoadedOkay Then
            lblStatus.Text = "The PSSG file was successfully loaded."
        End If
    End Function

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Dim objFiles As IO.FileInfo

        If txtPath.Text = "" Then
            MsgBox("No PSSG File has been selected yet.", MsgBoxStyle.Information)
            Return
        End If

        objFiles = My.Computer.FileSystem.GetFileInfo(txtPath.Text)

        If My.Computer.FileSystem.FileExists(GetPSSGFilesFolderPath() & objFiles.Name & "_orig") Then
            My.Computer.FileSystem.CopyFile(GetPSSGFilesFolderPath() & objFiles.Name & "_orig", txtPath.Text, True)
            Call ReadPSSGFile(txtPath.Text)
            MsgBox("PSSG File was restored.", MsgBoxStyle.Information)
        Else
            MsgBox("Unable to restore the original PSSG File as it was missing.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub lnkVelvoLin_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVelvoLin.LinkClicked
        Call OpenInShell("http://www.velvolin.example")
    End Sub

    Private Sub lstUsedSections_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUsedSections.SelectedIndexChanged
        Dim objItem As clsPSSGFile.clsDataStructure
        Dim objSubItem As clsPSSGFile.clsDataStructure
        Dim strData(1) As String

        objItem = lstUsedSections.SelectedItem


        grdData.Rows.Clear()
        If objItem Is Nothing Then
            Return
        End If

        objItem = g_objFormat.Sections.Item(objItem.Heading.ToLower)

        For Each objSubItem In objItem.GetSubHeadingsCollection
            strData(0) = objSubItem.Name
            grdData.Rows.Add(strData)


        Next


    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnPSSGFilesFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPSSGFilesFolder.Click
        If txtPath.Text = "" Then
            MsgBox("No PSSG File has been selected yet.", MsgBoxStyle.Information)
            Return
        End If

        If My.Computer.FileSystem.DirectoryExists(GetPSSGFilesFolderPath) = True Then
            Call OpenInShell(GetPSSGFilesFolderPath)
        Else
            MsgBox("Unable to find the PSSG Files Folder, have you Extracted?", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub lstTextureList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTextureList.SelectedIndexChanged
        If lstTextureList.SelectedItem Is Nothing Then
            Return
        End If
        Dim objDDS As freeImage
        Dim strFile As String = GetPSSGFilesFolderPath() & _
            RenameExtension(lstTextureList.SelectedItem.ToString, "dds")

        If My.Computer.FileSystem.FileExists(strFile) Then
            objDDS = freeImage.fromFile(strFile)
            picDDS.Image = objDDS.toBitmap()
        Else
            MsgBox("You will need to extract the files first before you can preview", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub ExtractAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub FileSystemWatcher1_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed
        m_strFileChanged = GetPSSGFilesFolderPath() & e.Name
        tmrUpdate.Enabled = True
    End Sub

    Private Sub tmrUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick
        tmrUpdate.Enabled = False
        ImportPSSGFiles()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        frmSettings.ShowDialog()
        Call SetupAutoImportCheck()
    End Sub

    Private Sub btnPlayGame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayGame.Click
        Call PlayGame()
    End Sub

    Private Sub picDDS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDDS.Click
        If lstTextureList.SelectedItem Is Nothing Then
            Return
        End If
        Dim objPic As New frmPicture
        Dim strFile As String = GetPSSGFilesFolderPath() & _
    RenameExtension(lstTextureList.SelectedItem.ToString, "dds")

        If My.Computer.FileSystem.FileExists(strFile) Then
            objPic.ShowPicture(strFile)
        Else
            MsgBox("You will need to extract the files first before you can preview", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Function PlayGame() As Boolean
        Dim objStartInfo As New ProcessStartInfo()
        Dim objProc As New Process
        For Each objProc In Process.GetProcesses

            If objProc.ProcessName = IIf(g_blnDirtGame = True, "DiRT", "GRID") Then
                objProc.PriorityClass = ProcessPriorityClass.High
                If IsIconic(objProc.MainWindowHandle) = True Then
                    ShowWindowAsync(objProc.MainWindowHandle, SW_RESTORE)
                End If
                SetForegroundWindow(objProc.MainWindowHandle)
                BringWindowToTop(objProc.MainWindowHandle)
                Exit Function
            End If
        Next


        If g_blnDirtGame = True Then
            If My.Settings.DirtGamePath <> "" Then
                objStartInfo.WorkingDirectory = My.Settings.DirtGamePath
                objStartInfo.FileName = My.Settings.DirtGamePath & "\dirt.exe"
            Else
                MsgBox("Unable to play the game due to the Dirt game path not being specified.", MsgBoxStyle.Information)
                Exit Function
            End If
        Else
            If My.Settings.GridGamePath <> "" Then
                objStartInfo.WorkingDirectory = My.Settings.GridGamePath
                objStartInfo.FileName = My.Settings.GridGamePath & "\grid.exe"
            Else
                MsgBox("Unable to play the game due to the Grid game path not being specified.", MsgBoxStyle.Information)
                Exit Function
            End If
        End If
        objProc.StartInfo = objStartInfo
        objProc.Start()
        objProc.PriorityClass = ProcessPriorityClass.High

    End Function
End Class
