Public Class Form4

    ''' <summary>
    ''' Shows the parking-position picture chosen on the panel. The file is read through a stream,
    ''' so the backslashes of Form2.Pic1 resolve under Mono's MONO_IOMAP as well.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Image = Image.FromStream(New System.IO.MemoryStream(My.Computer.FileSystem.ReadAllBytes(Form2.Pic1)))
    End Sub

    Private Sub Form4_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Form2.Show()
    End Sub
End Class
