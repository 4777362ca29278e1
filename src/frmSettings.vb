''' <summary>
''' Edits the two game folders and the two import options. On load the stored values fill the
''' controls, OK writes them back and saves, and Cancel closes without saving. Each browse button
''' accepts a folder only if it holds that game's executable.
''' </summary>
Public Class frmSettings
    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackgroundImage = My.Resources.sky04

        txtDirtPath.Text = My.Settings.DirtGamePath
        txtGridPath.Text = My.Settings.GridGamePath

        chkAutoImport.Checked = My.Settings.AutoImport
        chkImportPlayGame.Checked = My.Settings.ImportPlayGame
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.DirtGamePath = txtDirtPath.Text
        My.Settings.GridGamePath = txtGridPath.Text

        My.Settings.AutoImport = chkAutoImport.Checked
        My.Settings.ImportPlayGame = chkImportPlayGame.Checked

        ' Without this call the changed values would last only until the application exits.
        My.Settings.Save()

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnDirtBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirtBrowse.Click
        Dim ofbdGameDialog As New FolderBrowserDialog()

        ' The dialog result is ignored. A cancelled dialog leaves SelectedPath empty, which the
        ' next check skips.
        ofbdGameDialog.ShowDialog()

        If ofbdGameDialog.SelectedPath <> "" Then
            ' The folder and the executable name are joined directly, so C:\Games\Dirt is checked
            ' as C:\Games\Dirt\dirt.exe.
            If My.Computer.FileSystem.FileExists(ofbdGameDialog.SelectedPath + "\dirt.exe") Then
                txtDirtPath.Text = ofbdGameDialog.SelectedPath
            Else
                ' The text box keeps its previous path when the executable is missing.
                MsgBox("Dirt game EXE was not found in the selected folder.")
                Exit Sub
            End If

        End If
    End Sub

    Private Sub btnGridBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridBrowse.Click
        Dim ofbdGameDialog As New FolderBrowserDialog()

        ofbdGameDialog.ShowDialog()

        If ofbdGameDialog.SelectedPath <> "" Then
            ' The same check as the Dirt browse button, but it looks for grid.exe.
            If My.Computer.FileSystem.FileExists(ofbdGameDialog.SelectedPath + "\grid.exe") Then
                txtGridPath.Text = ofbdGameDialog.SelectedPath
            Else
                MsgBox("Grid game EXE was not found in the selected folder.")
                Exit Sub
            End If

        End If
    End Sub
End Class
