<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.txtGridPath = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDirtPath = New System.Windows.Forms.TextBox
        Me.chkAutoImport = New System.Windows.Forms.CheckBox
        Me.chkImportPlayGame = New System.Windows.Forms.CheckBox
        Me.btnDirtBrowse = New System.Windows.Forms.Button
        Me.btnGridBrowse = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtGridPath
        '
        Me.txtGridPath.Location = New System.Drawing.Point(76, 39)
        Me.txtGridPath.Name = "txtGridPath"
        Me.txtGridPath.Size = New System.Drawing.Size(425, 21)
        Me.txtGridPath.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Dirt Game:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Grid Game:"
        '
        'txtDirtPath
        '
        Me.txtDirtPath.Location = New System.Drawing.Point(76, 12)
        Me.txtDirtPath.Name = "txtDirtPath"
        Me.txtDirtPath.Size = New System.Drawing.Size(425, 21)
        Me.txtDirtPath.TabIndex = 3
        '
        'chkAutoImport
        '
        Me.chkAutoImport.AutoSize = True
        Me.chkAutoImport.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoImport.Location = New System.Drawing.Point(12, 75)
        Me.chkAutoImport.Name = "chkAutoImport"
        Me.chkAutoImport.Size = New System.Drawing.Size(315, 17)
        Me.chkAutoImport.TabIndex = 7
        Me.chkAutoImport.Text = "Automatically update PSSG File when file changes are made."
        Me.chkAutoImport.UseVisualStyleBackColor = False
        '
        'chkImportPlayGame
        '
        Me.chkImportPlayGame.AutoSize = True
        Me.chkImportPlayGame.BackColor = System.Drawing.Color.Transparent
        Me.chkImportPlayGame.Location = New System.Drawing.Point(12, 98)
        Me.chkImportPlayGame.Name = "chkImportPlayGame"
        Me.chkImportPlayGame.Size = New System.Drawing.Size(232, 17)
        Me.chkImportPlayGame.TabIndex = 8
        Me.chkImportPlayGame.Text = "Play game when an Import has been done."
        Me.chkImportPlayGame.UseVisualStyleBackColor = False
        '
        'btnDirtBrowse
        '
        Me.btnDirtBrowse.Location = New System.Drawing.Point(507, 12)
        Me.btnDirtBrowse.Name = "btnDirtBrowse"
        Me.btnDirtBrowse.Size = New System.Drawing.Size(75, 21)
        Me.btnDirtBrowse.TabIndex = 9
        Me.btnDirtBrowse.Text = "Browse..."
        Me.btnDirtBrowse.UseVisualStyleBackColor = True
        '
        'btnGridBrowse
        '
        Me.btnGridBrowse.Location = New System.Drawing.Point(507, 39)
        Me.btnGridBrowse.Name = "btnGridBrowse"
        Me.btnGridBrowse.Size = New System.Drawing.Size(75, 21)
        Me.btnGridBrowse.TabIndex = 10
        Me.btnGridBrowse.Text = "Browse..."
        Me.btnGridBrowse.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(507, 135)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(426, 135)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(594, 170)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnGridBrowse)
        Me.Controls.Add(Me.btnDirtBrowse)
        Me.Controls.Add(Me.chkImportPlayGame)
        Me.Controls.Add(Me.chkAutoImport)
        Me.Controls.Add(Me.txtDirtPath)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtGridPath)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PSSG Utility Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGridPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDirtPath As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoImport As System.Windows.Forms.CheckBox
    Friend WithEvents chkImportPlayGame As System.Windows.Forms.CheckBox
    Friend WithEvents btnDirtBrowse As System.Windows.Forms.Button
    Friend WithEvents btnGridBrowse As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
