' A form that shows two texts copied from Form1, a ticking clock and eight clickable thumbnails,
' and can print a snapshot of itself. A thumbnail click stores an image path in Pic1, hides this
' form and shows Form4. Escape or a right click closes the form and shows Form1 again. The print
' button captures the form's pixels into memoryImage and then opens a print preview whose
' PrintPage handler draws that bitmap. CaptureScreen must therefore run before any page is
' rendered, and the button handler keeps that order.
Imports System.Drawing.Printing.PrintDocument
Imports System
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without a type, so it is an Object. It holds the full path chosen by the last
    ''' thumbnail click and is public, so code outside this form can read it.
    ''' </summary>
    Public Pic1
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    ''' <summary>
    ''' Holds the latest capture. CaptureScreen replaces it and PrintPage reads it, so it is Nothing
    ''' until the print button has been pressed once.
    ''' </summary>
    Private memoryImage As Bitmap

    Private Sub Dhglis(ByRef DannyeStr() As String, ByRef Vy As Double, ByRef W1 As Double, ByRef Stvg As Double)

    End Sub

    ''' <summary>
    ''' The two texts are copied from Form1 once, at load time, so later edits in Form1 are not
    ''' reflected here.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label4.Text = Form1.TextBox1.Text
        Label14.Text = Form1.TextBox3.Text
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The Date is converted to text in the current culture's format and refreshed on each
        ' tick.
        Label1.Text = Date.Now
        ' The key state is polled on every tick, so Escape or a right click is caught even when a
        ' child control has focus. Any nonzero result from either call counts as pressed, but only
        ' while the panel holds the focus, not while Form4 or another program has it.
        If CBool(GetAsyncKeyState(Keys.Escape) Or GetAsyncKeyState(Keys.RButton)) And ContainsFocus Then
            Me.Close()
            Form1.Show()
        End If
    End Sub

    '*** Обработчики нажатий на эскизы ПАРКОВОЧНЫХ позиций ВС ***

    Private Declare Function GetAsyncKeyState Lib "user32" (ByVal vKey As Integer) As Integer

    Public Sub PictureBox1_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                    Handles PictureBox1.Click
        ' The path is built from the working directory at click time, so "C:\App" as the current
        ' directory gives "C:\App\Picture\1.jpg". The file's existence is not checked here.
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                                + "\Picture\1.jpg"
        ' Hiding instead of closing keeps this instance, and the Pic1 value it holds, alive while
        ' Form4 is shown.
        Me.Hide()
        Form4.Show()
    End Sub

    Public Sub PictureBox2_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                    Handles PictureBox2.Click
        ' This handler and the ones that follow repeat the same pattern, with PictureBoxN mapped
        ' to N.jpg.
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                                + "\Picture\2.jpg"

        Me.Hide()
        Form4.Show()
    End Sub

    Public Sub PictureBox3_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                    Handles PictureBox3.Click
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                                + "\Picture\3.jpg"

        Me.Hide()
        Form4.Show()
    End Sub

    Public Sub PictureBox4_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                    Handles PictureBox4.Click
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                                + "\Picture\4.jpg"

        Me.Hide()
        Form4.Show()
    End Sub

    Public Sub PictureBox5_Click(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                    Handles PictureBox5.Click
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                                + "\Picture\5.jpg"

        Me.Hide()
        Form4.Show()
    End Sub

    Public Sub PictureBox6_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                   Handles PictureBox6.Click
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                               + "\Picture\6.jpg"

        Me.Hide()
        Form4.Show()
    End Sub
    Public Sub PictureBox7_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                   Handles PictureBox7.Click
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                               + "\Picture\7.jpg"

        Me.Hide()
        Form4.Show()
    End Sub
    Public Sub PictureBox8_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) _
                                   Handles PictureBox8.Click
        Pic1 = My.Computer.FileSystem.CurrentDirectory _
                               + "\Picture\8.jpg"

        Me.Hide()
        Form4.Show()
    End Sub

    ' ПЕЧАТЬ
    Private Declare Function BitBlt Lib "gdi32" ( _
        ByVal hdcDest As IntPtr, _
        ByVal nXDest As Integer, _
        ByVal nYDest As Integer, _
        ByVal nWidth As Integer, _
        ByVal nHeight As Integer, _
        ByVal hdcSrc As IntPtr, _
        ByVal nXSrc As Integer, _
        ByVal nYSrc As Integer, _
        ByVal dwRop As Integer) As Long


    ''' <summary>
    ''' Copies the form's on-screen pixels into a new bitmap through device contexts obtained from
    ''' two Graphics objects.
    ''' </summary>
    Private Sub CaptureScreen()
        Dim myGraphics As Graphics = Me.CreateGraphics()
        Dim s As Size = Me.Size
        ' Disposing the previous capture stops repeated prints from piling up GDI bitmaps.
        If memoryImage IsNot Nothing Then memoryImage.Dispose()
        memoryImage = New Bitmap(s.Width, s.Height, myGraphics)
        Dim memoryGraphics As Graphics = Graphics.FromImage(memoryImage)
        ' While an HDC is held, its Graphics object cannot be used. Both HDCs are therefore
        ' released before either Graphics is disposed.
        Dim dc1 As IntPtr = myGraphics.GetHdc
        Dim dc2 As IntPtr = memoryGraphics.GetHdc
        ' Only the client-area width and height are copied. The bitmap is sized from the outer
        ' form size, so pixels beyond the client area stay unfilled.
        BitBlt(dc2, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height, dc1, 0, 0, 13369376)
        myGraphics.ReleaseHdc(dc1)
        memoryGraphics.ReleaseHdc(dc2)
        memoryGraphics.Dispose()
        myGraphics.Dispose()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        PrintDocument1.DocumentName = My.Application.Info.ProductName & _
            String.Format(" {0}.{1}.{2}.{3}", My.Application.Info.Version.Major, _
            My.Application.Info.Version.Minor, _
            My.Application.Info.Version.Build, _
            My.Application.Info.Version.Revision)
        ' The capture is stretched to exactly 1024 by 768 whatever its own aspect ratio, then
        ' drawn at the page origin.
        Dim mi As New Bitmap(memoryImage, 1024, 768)
        e.Graphics.DrawImage(mi, 0, 0)
        mi.Dispose()
        ' These settings are reapplied each time a page is rendered for the preview.
        PrintPreviewDialog1.ClientSize = New System.Drawing.Size(600, 500)
        PrintPreviewDialog1.Location = New Point(29, 29)
        PrintPreviewDialog1.MinimumSize = New Size(375, 250)
        PrintPreviewDialog1.UseAntiAlias = True
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The capture is taken before the preview opens, so the preview window is not part of the
        ' snapshot.
        CaptureScreen()
        PrintDialog1.AllowSomePages = True
        PrintDialog1.ShowHelp = True
        ' Landscape gives the wide 1024 by 768 image more page width.
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
