<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program's jobs, driven through Form1, Form2 and Form4 as the program joins them. Runs under
' an X display (xvfb-run), with xdotool for real key presses and clicks, and a printer (stubs/printer.sh).
Public Class PanelTests
    Implements IDisposable

    Public Sub New()
        ' Form1 and the picture handlers build their paths from the current directory. It is
        ' pointed at the test output folder, so config.ini and Picture are looked for there.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the default instances makes App.Forms create fresh forms on next access, so no
        ' test inherits another test's forms.
        App.Forms.Form4.Dispose()
        App.Forms.Form2.Dispose()
        App.Forms.Form1.Dispose()
    End Sub

    Private Shared Sub Pump(ByVal seconds As Double)
        ' Runs the message loop for the given time, so timers, paints and Shown handlers fire
        ' while the test waits. The short sleep keeps the loop from spinning.
        Dim until As Date = Now.AddSeconds(seconds)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Private Shared Sub XDoTool(ByVal args As String)
        ' Waiting for xdotool while pumping keeps the forms handling the synthetic key and mouse
        ' events it sends.
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            Do Until tool.HasExited
                Pump(0.05)
            Loop
        End Using
    End Sub

    ' Fills Form1's inputs as a user does and presses its button, which opens the panel.
    Private Shared Function OpenPanel(ByVal course As Integer, ByVal heading As String, ByVal windFrom As String,
                                      ByVal windSpeed As String, ByVal temperature As String,
                                      Optional ByVal points As Boolean = False) As Form2
        With App.Forms.Form1
            .Show()
            .RadioButton1.Checked = (course = 1)
            .RadioButton2.Checked = (course = 2)
            .TextBox1.Text = heading
            .TextBox2.Text = windFrom
            .TextBox3.Text = windSpeed
            .TextBox6.Text = temperature
            .CheckBox1.Checked = points
            ' This button hides Form1 and shows Form2. The 1.5 s pump lets Form2 load and paint
            ' before the caller looks at it.
            .Button1.PerformClick()
        End With
        Pump(1.5)
        Return App.Forms.Form2
    End Function

    ' What the screen shows of the panel from (x, y), width by height.
    Private Shared Function PanelShot(ByVal panel As Form, ByVal x As Integer, ByVal y As Integer,
                                      ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim shot As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(shot)
            ' CopyFromScreen reads the display, not the form, so anything covering the panel
            ' appears in the shot. PointToScreen turns the client coordinates into screen ones.
            g.CopyFromScreen(panel.PointToScreen(New Point(x, y)), Point.Empty, shot.Size)
        End Using
        Return shot
    End Function

    ' The red heading drawn at (x, y) on the panel, as a mask of its red pixels.
    Private Shared Function RedMask(ByVal panel As Form, ByVal x As Integer, ByVal y As Integer) As Boolean()
        Dim shot As Bitmap = PanelShot(panel, x, y, 70, 40)
        ' Pixels are read row by row: index i is column i Mod 70 and row i \ 70, so i = 75 is (5,
        ' 1). Red means R above 200 and G below 100.
        Return Enumerable.Range(0, 70 * 40).Select(Function(i) shot.GetPixel(i Mod 70, i \ 70)) _
            .Select(Function(c) c.R > 200 AndAlso c.G < 100).ToArray()
    End Function

    Private Class Start
        Inherits App.MyApplication
        ''' <summary>
        ''' OnCreateMainForm is protected, so this subclass exposes it. It sets MainForm without
        ''' running the application.
        ''' </summary>
        Public Function CreatedMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Public Sub StartMakesForm1TheMainFormAndShowsTodaysSunTimes()
        Dim mainForm As Form = New Start().CreatedMainForm()
        Assert.IsType(Of Form1)(mainForm)
        mainForm.Show()
        Pump(0.5)
        With App.Forms.Form1
            ' Every label must read hh:mm. The test therefore fails on a day when MainSun reports
            ' a missing time at the configured place.
            For Each shown As String In {.Label7.Text, .Label9.Text, .Label11.Text, .Label13.Text}
                Assert.Matches("^\d\d:\d\d$", shown)
            Next
        End With
    End Sub

    ' Label4, 14, 29 are the copied inputs; then 31, 8, 41, 48, 50, 57, 59 as the paint computes them.
    ' The leg that runs into the runway (drawn at y 410 in course 1's layout, 360 in course 2's) has
    ' the same heading as the bottom leg, which runs the same way.
    <Theory>
    <InlineData(1, "90", "120", "36", "25", "90 36 25 90 93 -3 5720 3.9 23° 22.6°")>
    <InlineData(2, "90", "300", "36", "-15", "90 36 -15 90 87 3 5800 4.3 18° 18.4°")>
    Public Sub PanelComputesItsLabelsFromConfigAndForm1(ByVal course As Integer, ByVal heading As String,
            ByVal windFrom As String, ByVal windSpeed As String, ByVal temperature As String, ByVal expected As String)
        Dim panel As Form2 = OpenPanel(course, heading, windFrom, windSpeed, temperature)
        With panel
            Assert.True(.Visible)
            Assert.False(App.Forms.Form1.Visible)
            Assert.Equal(expected, String.Join(" ", .Label4.Text, .Label14.Text, .Label29.Text, .Label31.Text,
                .Label8.Text, .Label41.Text, .Label48.Text, .Label50.Text, .Label57.Text, .Label59.Text))
            ' Course 1 samples the runway leg at y 410 and course 2 at y 360, each as a 70 by 40
            ' mask.
            Dim runwayLeg() As Boolean = RedMask(panel, 532, If(course = 1, 410, 360))
            Dim bottomLeg() As Boolean = RedMask(panel, 528, 669)
            ' The leg must contain some red but must not fill the whole 2800-pixel box. It may
            ' differ from the bottom leg's mask, compared position by position, in at most 20
            ' pixels.
            Assert.InRange(runwayLeg.Count(Function(red) red), 100, 2800)
            Assert.InRange(runwayLeg.Where(Function(red, i) red <> bottomLeg(i)).Count(), 0, 20)
        End With
    End Sub

    <Fact>
    Public Sub PanelWithAnInputThatIsNoNumberShowsTheErrorAndGoesBackToForm1()
        Dim errorShown As Boolean
        Using closer As New Timer With {.Interval = 100}
            ' The timer ticks on the UI thread, so it still fires inside the error dialog's own
            ' message loop. There it closes the first modal form it finds.
            AddHandler closer.Tick, Sub()
                                        For Each open As Form In Application.OpenForms
                                            If open.Modal Then
                                                errorShown = True
                                                open.Close()
                                                Exit For
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            Dim panel As Form2 = App.Forms.Form2
            OpenPanel(1, "90", "120", "36", "")
            Assert.True(errorShown)
            Assert.True(panel.IsDisposed)
            Assert.True(App.Forms.Form1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ReferencePointsAreDrawnOnlyWhenTicked()
        For Each points As Boolean In {False, True}
            Dim panel As Form2 = OpenPanel(2, "90", "120", "36", "25", points)
            ' With points ticked, the pixel at (412, 255) must be exactly SteelBlue; without them
            ' it must be anything else. Closing the panel lets the next round get a fresh
            ' instance.
            Assert.Equal(points, PanelShot(panel, 412, 255, 1, 1).GetPixel(0, 0).ToArgb() = Color.SteelBlue.ToArgb())
            panel.Close()
        Next
    End Sub

    <Fact>
    Public Sub ClockShowsTheTimeAndAdvances()
        Dim panel As Form2 = OpenPanel(1, "90", "120", "36", "25")
        Dim first As Date = CDate(panel.Label1.Text)
        Pump(1.2)
        ' Each tick rewrites Label1 from Date.Now. After 1.2 s it must be at least a second later,
        ' and no later than now.
        Assert.InRange(CDate(panel.Label1.Text), first.AddSeconds(1), Now)
    End Sub

    <Fact>
    Public Sub EscapeOrRightClickLeavesThePanel()
        ' In xdotool, click 3 is the right button. Form2's timer acts on it because the newly
        ' opened panel holds the focus.
        For Each press As String In {"key Escape", "click 3"}
            Dim panel As Form2 = OpenPanel(1, "90", "120", "36", "25")
            XDoTool(press)
            Pump(0.5)
            Assert.True(panel.IsDisposed)
            Assert.True(App.Forms.Form1.Visible)
        Next
    End Sub

    <Fact>
    Public Sub ThumbnailShowsItsParkingPictureUntilClosed()
        Dim panel As Form2 = OpenPanel(1, "90", "120", "36", "25")
        Dim centre As Point = panel.PictureBox3.PointToScreen(New Point(40, 30))
        XDoTool("mousemove " & centre.X & " " & centre.Y & " click 1")
        Pump(1)
        Assert.False(panel.Visible)
        Assert.EndsWith("\Picture\3.jpg", CStr(panel.Pic1))
        Assert.True(App.Forms.Form4.Visible)
        ' The loaded image must be 640 by 480, the size of Picture\3.jpg in the test folder.
        Assert.Equal(New Size(640, 480), App.Forms.Form4.PictureBox1.Image.Size)
        ' Escape while Form4 is open is not the panel's: it stays, hidden, with its picture path.
        XDoTool("key Escape")
        Pump(0.5)
        Assert.False(panel.IsDisposed)
        Assert.False(App.Forms.Form1.Visible)
        ' Form4's FormClosed handler shows the hidden panel again, after which Escape reaches it
        ' and closes it.
        App.Forms.Form4.Close()
        Pump(0.5)
        Assert.True(panel.Visible)
        XDoTool("key Escape")
        Pump(0.5)
        Assert.True(panel.IsDisposed)
    End Sub

    <Fact>
    Public Sub PrintButtonPreviewsTheCapturedPanelInLandscape()
        Dim panel As Form2 = OpenPanel(1, "90", "120", "36", "25")
        Dim landscape As Boolean
        ' This handler is added after Form2's own PrintPage handler, and records whether the page
        ' the preview renders is landscape.
        AddHandler panel.PrintDocument1.PrintPage, Sub(sender As Object, e As Printing.PrintPageEventArgs) landscape = e.PageSettings.Landscape
        ' The preview is modal, so this handler pumps for a second to let the preview render, then
        ' closes it so PerformClick returns.
        AddHandler panel.PrintPreviewDialog1.Shown, Sub()
                                                         Pump(1)
                                                         panel.PrintPreviewDialog1.Close()
                                                     End Sub
        panel.Button1.PerformClick()
        Assert.True(landscape)
        ' memoryImage is private, so reflection reads the capture that CaptureScreen made before
        ' the preview opened.
        Dim capture As Bitmap = GetType(Form2).GetField("memoryImage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(panel)
        Assert.Equal(Color.Black.ToArgb(), capture.GetPixel(712, 450).ToArgb())
    End Sub

    ' "-" marks a time that does not happen there; MainSun then sets the hour of the pair to -1.
    <Theory>
    <InlineData(2026, 12, 15, 55.97, 37.41, "08:54 15:55 08:07 16:42", "")>
    <InlineData(2026, 12, 15, 68.97, 33.08, "- - 10:16 15:10", "Полярная ночь.")>
    <InlineData(2026, 12, 15, 78.22, 15.65, "- - - -", "Полярная ночь.")>
    <InlineData(2026, 6, 21, 68.97, 33.08, "- - - -", "Полярный день.")>
    Public Sub MainSunGivesSunTimesOrTheirAbsence(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer,
            ByVal latitude As Double, ByVal longitude As Double, ByVal almanac As String, ByVal message As String)
        Dim mesg(1) As String
        Dim times(7) As Integer
        ' The eight times come back by reference in rise, set, begin and end order, each as an
        ' hour then a minute.
        MainSun(year, month, day, 12.0, 2, 1, longitude, latitude, mesg,
                times(0), times(1), times(2), times(3), times(4), times(5), times(6), times(7))
        Assert.Equal(message, If(mesg(0), ""))
        Dim expected() As String = almanac.Split(" "c)
        For i As Integer = 0 To 3
            If expected(i) = "-" Then
                ' For a missing time only the pair's hour is checked: i 0 and 1 test times(0), and
                ' i 2 and 3 test times(4).
                Assert.Equal(-1, times(4 * (i \ 2)))
            Else
                Dim minutes As Integer = times(2 * i) * 60 + times(2 * i + 1)
                ' A present time may be up to 3 minutes off. For example, 08:54 is 534 minutes, so
                ' 8 h 52 min (532) passes.
                Assert.InRange(minutes - TimeSpan.Parse(expected(i)).TotalMinutes, -3, 3)
            End If
        Next
    End Sub
End Class
