''' <summary>
''' Loads an image file through freeImage, shows it as a Bitmap, and sizes the form so the client
''' area fits the picture exactly.
''' </summary>
Public Class frmPicture
    Private Sub frmPicture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Function ShowPicture(ByVal p_strFile As String) As Boolean
        Dim l_ffImage As freeImage = freeImage.fromFile(p_strFile)

        picPicture.Image = l_ffImage.toBitmap

        ' Width minus ClientSize.Width is the border thickness, so adding it to the image width
        ' makes the client area match the picture.
        Me.Width = picPicture.Image.Width + Me.Width - Me.ClientSize.Width
        Me.Height = picPicture.Image.Height + Me.Height - Me.ClientSize.Height

        Me.MaximumSize = New Size(Me.Width, Me.Height)

        Me.Text = Me.Text + My.Computer.FileSystem.GetFileInfo(p_strFile).Name

        Me.Show()
        Return True
    End Function
End Class
