''' <summary>
''' Lets a webcam picture of member n_utente be taken and stored through frmMain.SalvaFoto. Loading
''' closes the form when CModule.WebcamDevice reports no camera; otherwise tmrPreview puts a fresh
''' frame into pictPreview on each tick. Scatta stops the preview, resizes one frame to 500x500 and
''' releases the photo frmMain is showing. On success it reloads foto.bmp from the member's Pic
''' folder into frmMain and returns OK; on failure the preview starts again.
''' </summary>
Public Class frmWebcam

    Friend n_utente As Integer

    Private Sub frmWebcam_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Not CModule.WebcamDevice.Available() Then
            MessageBox.Show("Nessuna webcam rilevata!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Exit Sub
        End If
        tmrPreview.Start()
    End Sub

    '-- anteprima
    Private Sub tmrPreview_Tick(sender As System.Object, e As System.EventArgs) Handles tmrPreview.Tick
        Dim frame As Bitmap = CModule.WebcamDevice.GrabFrame()
        If frame Is Nothing Then Exit Sub
        ' Each tick's frame replaces the last one, which is disposed first so old bitmaps do not
        ' pile up in memory.
        If pictPreview.Image IsNot Nothing Then pictPreview.Image.Dispose()
        pictPreview.Image = frame
    End Sub

    '-- scatta e salva la foto dell'iscritto, come UserFotoFile
    Private Sub Scatta_Click(sender As System.Object, e As System.EventArgs) Handles Scatta.Click
        Dim frame As Bitmap = CModule.WebcamDevice.GrabFrame()
        If frame Is Nothing Then
            MessageBox.Show("Nessuna webcam rilevata!", "Attenzione!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        tmrPreview.Stop()
        Dim immagine = ResizeImage(frame, New Size(500, 500), True, True, 60L)
        ' foto.bmp is held open by the photo shown in frmMain, and SalvaFoto has to move it.
        If frmMain.pictCapture.Image IsNot Nothing Then frmMain.pictCapture.Image.Dispose() : frmMain.pictCapture.Image = Nothing
        If frmMain.SalvaFoto(immagine, n_utente) Then
            frmMain.pictCapture.Image = New Bitmap((Folder.Iscritti & n_utente & "\Pic\foto.bmp").Replace("\", IO.Path.DirectorySeparatorChar))
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            tmrPreview.Start()
        End If
    End Sub
End Class
