Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.IO
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every repaint and rebuilds everything from scratch, so a change in config.ini or in
    ''' Form1's controls appears at the next paint. Nothing computed here is kept between paints
    ''' except the label texts it sets and the ConfigPath value.
    ''' </summary>
    Private Sub Form2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A failing statement (a missing config.ini, a short file, text that is not a number) stops
        ' the drawing: the error is shown, the panel closes and Form1 comes back.
        On Error GoTo PaintError
        ' patternPen (width 5) draws the outline and the marker triangles. extensionPen draws
        ' plain extension lines, and the two arrow pens draw the dimension lines and pointers.
        Dim patternPen As New Pen(Color.Black, 5)
        Dim extensionPen As New Pen(Color.Black, 3)
        Dim dimensionPen As New Pen(Color.Black, 3)
        Dim pointerPen As New Pen(Color.Black, 3)
        Dim arrowCap, arrowCap2 As AdjustableArrowCap
        ' Each cap is 3 wide and 12 high. A separate instance serves as the end cap, while the
        ' start caps of dimensionPen and pointerPen share arrowCap.
        arrowCap = New AdjustableArrowCap(3, 12)
        arrowCap2 = New AdjustableArrowCap(3, 12)
        dimensionPen.CustomStartCap = arrowCap
        ' pointerPen gets only a start arrow, for pointers; dimensionPen has arrows at both ends,
        ' for dimension lines.
        pointerPen.CustomStartCap = arrowCap
        dimensionPen.CustomEndCap = arrowCap2
        ' A rotation of 0 leaves e.Graphics unchanged, so every e.Graphics call below uses plain
        ' form pixel coordinates.
        e.Graphics.RotateTransform(0)
        ' The outline has vertical sides at x 412 and x 712, joined at y 80 and y 688, with
        ' 50-pixel-radius arcs at the corners. The left side has a gap between y 350 and 418. The
        ' top and bottom edges have gaps between x 527 and 597, where the heading text is drawn at
        ' x 532.
        e.Graphics.DrawLine(patternPen, 412, 130, 412, 350) ' начало взлетки
        e.Graphics.DrawLine(patternPen, 412, 418, 412, 638)
        e.Graphics.DrawLine(patternPen, 712, 130, 712, 638)
        ' A 100×100 bounding box gives each corner arc a radius of 50. This one sweeps 90° from
        ' 90° and closes the lower-left corner between (412, 638) and (462, 688).
        e.Graphics.DrawArc(patternPen, 412, 587, 100, 100, 90, 90)
        e.Graphics.DrawArc(patternPen, 612, 587, 100, 100, 0, 90)
        e.Graphics.DrawArc(patternPen, 412, 80, 100, 100, -180, 90)
        e.Graphics.DrawArc(patternPen, 612, 80, 100, 100, -90, 90)
        e.Graphics.DrawLine(patternPen, 462, 80, 527, 80)
        e.Graphics.DrawLine(patternPen, 597, 80, 662, 80)
        e.Graphics.DrawLine(patternPen, 662, 688, 597, 688)
        e.Graphics.DrawLine(patternPen, 527, 688, 462, 688)
        ' конец  взлетки
        Dim config As String ' читаем файл настроек в строку
        Dim file() As String
        ' The path comes from the process's current directory, so config.ini must sit in whatever
        ' folder the program was started from.
        ConfigPath = My.Computer.FileSystem.CurrentDirectory
        ConfigPath = ConfigPath & "\config.ini"
        Dim reader As StreamReader
        reader = My.Computer.FileSystem.OpenTextFileReader(ConfigPath)
        config = reader.ReadToEnd
        ' Splitting on vbNewLine needs CR LF line ends. Indexes up to 48 are read below, so the
        ' file needs at least 49 lines, or the indexing raises an error and control jumps to
        ' PaintError.
        file = Split(config, vbNewLine)
        reader.Close()
        Dim runwayAbove As Boolean, course1RunwayAbove As String 'разворотная полоса 1-я пол. шнифтик =1, 2-я - шнифтик= 0
        course1RunwayAbove = file(26)
        If (course1RunwayAbove = "True" And Form1.RadioButton1.Checked = True) Or (course1RunwayAbove = "False" And Form1.RadioButton2.Checked = True) Then
            runwayAbove = True
        Else
            runwayAbove = False
        End If
        ' drawFont (24) is used for the main values, drawFont2 (18) for the reference-point
        ' bearings, and drawFont3 (14) for the ground distances.
        Dim redBrush As New SolidBrush(Color.Red)
        Dim blackBrush As New SolidBrush(Color.Black)
        Dim pointBrush As New SolidBrush(Color.SteelBlue)
        Dim drawFont As Font = New Font("Arial", 24, FontStyle.Bold)
        Dim drawFont2 As Font = New Font("Arial", 18, FontStyle.Bold)
        Dim drawFont3 As Font = New Font("Arial", 14, FontStyle.Bold)
        ' Text drawn through graphicsObj goes straight to the window, outside e.Graphics. Its
        ' TranslateTransform and RotateTransform calls below affect only this object, never the
        ' shapes drawn with e.Graphics.
        Dim graphicsObj As Graphics = Me.CreateGraphics()
        Dim innerMarkerHeight As String

        Dim outerMarkerHeight As String
        ' Label29 copies Form1.TextBox6, and the value must parse as a Double. Below 15 it scales
        ' the two marker heights; at 15 or above the config text is used unchanged.
        Label29.Text = Form1.TextBox6.Text
        If CType(Label29.Text, Double) < 15 Then
            If Form1.RadioButton1.Checked = True Then
                outerMarkerHeight = CType(Str(file(16)) - ((Str(Label29.Text) - 15) / 300 * Str(file(16))), String)
                innerMarkerHeight = CType(Str(file(17)) - ((Label29.Text - 15) / 300 * Str(file(17))), String)
            Else
                outerMarkerHeight = CType(Str(file(24)) - ((Label29.Text - 15) / 300 * Str(file(24))), String)
                innerMarkerHeight = CType(Str(file(25)) - ((Label29.Text - 15) / 300 * Str(file(25))), String)
            End If
        Else
            If Form1.RadioButton1.Checked = True Then
                outerMarkerHeight = file(16)
                innerMarkerHeight = file(17)
            Else
                outerMarkerHeight = file(24)
                innerMarkerHeight = file(25)
            End If
        End If
        Dim heading As Integer
        Dim heading90, heading180, heading270 As Integer
        ' Label4 must hold text that converts to Integer. The same value is reread from Label4
        ' several times below as the heading.
        heading = CType(Label4.Text, Integer)  ' угол мест исходной верхней полуплоскости
        ' These are headings at +90, +180 and +270 from heading, brought back under 360, so heading
        ' = 300 gives 30, 120 and 210. A sum of exactly 360 is kept as 360 (heading = 270 gives
        ' heading90 = 360), never 0.
        heading90 = heading + 90
        heading180 = heading + 180
        heading270 = heading + 270
        ' heading = 360 is handled on its own and gives 90, 180 and 270.
        If heading = 360 Then
            heading90 = heading - 270
            heading180 = heading - 180
            heading270 = heading - 90
        End If
        If heading90 > 360 Then
            heading90 = heading - 270
        End If
        If heading180 > 360 Then
            heading180 = heading - 180
        End If
        If heading270 > 360 Then
            heading270 = heading - 90
        End If
        Dim windAcross, windAlong As Double
        Dim windSpeed As Double
        Dim radPerDeg, turn4Drift, downwindDrift, degPerRad, finalDrift, crosswindDrift As Double
        ' Dividing by 3.6 turns km/h into m/s, so 36 in Label14 gives 10.
        windSpeed = CType(Label14.Text, Double) / 3.6
        Dim turn1Speed, crosswindSpeed, turn2Speed, downwindSpeed, turn4Speed As Double
        turn1Speed = CType(file(28), Double) / 3.6
        crosswindSpeed = CType(file(48), Double) / 3.6
        turn2Speed = CType(file(29), Double) / 3.6
        downwindSpeed = CType(file(30), Double) / 3.6
        turn4Speed = CType(file(31), Double) / 3.6
        Dim finalSpeed As Double
        finalSpeed = CType(file(32), Double) / 3.6
        Dim psi As Double
        Dim relativeWind As Double
        Dim finalGroundSpeed, pi As Double
        Dim turn1GroundSpeed, turn4GroundSpeed As Double
        Dim crosswindGroundSpeed, turn2GroundSpeed As Double
        Dim downwindGroundSpeed As Double
        ' 4·atan(1) is π; degPerRad converts radians to degrees and radPerDeg converts degrees to
        ' radians.
        pi = 4 * Atan(1)
        degPerRad = 180 / pi
        radPerDeg = pi / 180
        ' psi is TextBox2 minus the heading in degrees, not normalized, so it can be negative or
        ' larger than 360.
        psi = CType(Form1.TextBox2.Text, Double) - CType(Label4.Text, Integer) 'курс от северной части полуплоскости
        ' windAcross is the component of windSpeed at right angles to heading and windAlong the
        ' component along it, since sin(90 - psi) equals cos(psi). With psi = 30° and windSpeed =
        ' 10, windAcross = 5 and windAlong ≈ 8.66.
        windAcross = windSpeed * Sin(radPerDeg * psi) 'десантурная дальность цели
        windAlong = windSpeed * Sin(radPerDeg * (90 - psi))
        ' The branch test below uses this Ugol value of the same difference, not psi. The
        ' difference is first converted to Short, which rounds it to a whole number.
        relativeWind = Ugol(CType(Form1.TextBox2.Text - CType(Label4.Text, Integer), Short))

        ' Courses more than 90° away from heading take this branch, where |windAlong| is added to
        ' turn1Speed and finalSpeed instead of subtracted.
        If relativeWind > 90 And relativeWind < 270 Then 'для работы вблизи точки ФТО цели находящейся за ТО
            Dim bosCOSYM As Double
            bosCOSYM = (CType(Form1.TextBox2.Text, Double) - 360) - CType(Label4.Text, Integer) 'курс от северной части полуплоскости
            bosCOSYM = 180 - bosCOSYM
            ' finalDrift is atan(windAcross / finalSpeed) in degrees, so windAcross = 5 and
            ' finalSpeed = 50 give about 5.71°, which is then negated.
            finalDrift = windAcross / finalSpeed
            finalDrift = degPerRad * Atan((finalDrift))
            If Math.Sign(bosCOSYM) = -1 Then
                finalDrift = -finalDrift
            Else
                finalDrift = -finalDrift
            End If
            ' The crosswind leg takes its drift from windAlong and the downwind leg from
            ' windAcross. With windAlong = 8.66 and crosswindSpeed = 40, atan(0.2165) gives about
            ' 12.2°.
            crosswindDrift = windAlong / crosswindSpeed
            crosswindDrift = degPerRad * Atan((crosswindDrift))
            downwindDrift = windAcross / downwindSpeed
            downwindDrift = degPerRad * Atan((downwindDrift))
            ' In this half crosswindDrift is positive when runwayAbove is True; the other branch
            ' uses the reverse sign.
            If runwayAbove Then
                crosswindDrift = Math.Abs(crosswindDrift)
            Else
                crosswindDrift = -Math.Abs(crosswindDrift)
            End If
            ' turn4Drift always ends with the sign opposite to crosswindDrift (negated when
            ' crosswindDrift is zero or positive).
            turn4Drift = Math.Abs(windAlong) / turn4Speed
            turn4Drift = degPerRad * Atan((turn4Drift))
            If Math.Sign(crosswindDrift) = -1 Then
                turn4Drift = turn4Drift
            Else
                turn4Drift = -turn4Drift
            End If
            ' With turn1Speed = 50 and |windAlong| = 8.66, turn1GroundSpeed is 58.66 in this
            ' branch and 41.34 in the other. In this branch downwindGroundSpeed is the one that is
            ' reduced.
            turn1GroundSpeed = turn1Speed + Math.Abs(windAlong)
            finalGroundSpeed = finalSpeed + Math.Abs(windAlong)
            turn2GroundSpeed = turn2Speed + windAcross
            crosswindGroundSpeed = crosswindSpeed + windAcross
            downwindGroundSpeed = downwindSpeed - Math.Abs(windAlong)
            turn4GroundSpeed = turn4Speed + windAcross
            ' This block sets the turn2GroundSpeed, crosswindGroundSpeed and turn4GroundSpeed values
            ' used below, and it is identical in both halves.
            If runwayAbove Then
                turn2GroundSpeed = turn2Speed + windAcross
                crosswindGroundSpeed = crosswindSpeed + windAcross
                turn4GroundSpeed = turn4Speed - windAcross
            Else
                turn2GroundSpeed = turn2Speed - windAcross
                crosswindGroundSpeed = crosswindSpeed - windAcross
                turn4GroundSpeed = turn4Speed + windAcross
            End If
        Else
            ' This branch also takes relativeWind equal to exactly 90 or 270, because the test
            ' above uses strict comparisons.
            finalDrift = windAcross / finalSpeed
            finalDrift = degPerRad * Atan((finalDrift))
            If Math.Sign(psi) = -1 Then
                finalDrift = -finalDrift
            Else
                finalDrift = -finalDrift
            End If
            crosswindDrift = windAlong / crosswindSpeed
            crosswindDrift = degPerRad * Atan((crosswindDrift))
            downwindDrift = windAcross / downwindSpeed
            downwindDrift = degPerRad * Atan((downwindDrift))
            If runwayAbove Then
                crosswindDrift = -Math.Abs(crosswindDrift)
            Else
                crosswindDrift = Math.Abs(crosswindDrift)
            End If
            turn4Drift = Math.Abs(windAlong) / turn4Speed
            turn4Drift = degPerRad * Atan((turn4Drift))
            If Math.Sign(crosswindDrift) = -1 Then
                turn4Drift = turn4Drift
            Else
                turn4Drift = -turn4Drift
            End If
            ' These are the same formulas as the other branch with every |windAlong| and
            ' windAcross term reversed in sign.
            turn1GroundSpeed = turn1Speed - Math.Abs(windAlong)
            finalGroundSpeed = finalSpeed - Math.Abs(windAlong)
            turn2GroundSpeed = turn2Speed - windAcross
            crosswindGroundSpeed = crosswindSpeed - windAcross
            downwindGroundSpeed = downwindSpeed + Math.Abs(windAlong)
            turn4GroundSpeed = turn4Speed - windAcross

            If runwayAbove Then
                turn2GroundSpeed = turn2Speed + windAcross
                crosswindGroundSpeed = crosswindSpeed + windAcross
                turn4GroundSpeed = turn4Speed - windAcross
            Else
                turn2GroundSpeed = turn2Speed - windAcross
                crosswindGroundSpeed = crosswindSpeed - windAcross
                turn4GroundSpeed = turn4Speed + windAcross
            End If
        End If
        ' Turn and leg times are whole seconds, because every assignment into these Integer
        ' variables rounds the Double result.
        Dim turn2Time, turn1Time, turn3Time, turn4Time As Integer
        Dim downwindDistance As Integer
        ' Label8 shows the Ugol value of heading minus the rounded finalDrift that Label41 also
        ' shows.
        Label31.Text = Ugol(CShort(CInt(Label4.Text)))
        ' Math.Round rounds a half to the even neighbour, so a drift of 2.5 is shown as 2 and 3.5
        ' as 4.
        Label41.Text = Math.Round(finalDrift)
        Label8.Text = Ugol(CShort(CInt(Label4.Text))) - Math.Round(finalDrift)
        Dim K As Integer
        If runwayAbove Then
            K = file(5) - file(6)
        Else
            K = file(2) - file(3)
        End If
        Label57.Text = Ugol(CType(degPerRad * Atan(K / file(7)), Short)) & Chr(176)
        Label59.Text = Math.Round(degPerRad * Atan(K / file(7)), 1) & Chr(176)
        Dim glideAngleBelow, glideAngleAbove As Object
        Dim glideAngleParts As Object
        glideAngleBelow = Split(file(39), ",")
        glideAngleAbove = Split(file(40), ",")
        If runwayAbove = False Then ' минуты секунды
            glideAngleParts = glideAngleBelow
        Else
            glideAngleParts = glideAngleAbove
        End If
        Dim glideAngle As Object
        glideAngle = (glideAngleParts(0) * 60 + glideAngleParts(1)) / 60
        Dim descentRate, glideHeight, glideDistance As Double
        ' At exactly 15 the added term is zero, so both branches give the same glideHeight. Below
        ' 15, h = 300 and Label29 = −15 give 300 + (−30/300)·300 = 270.
        If Label29.Text <= 15 Then
            glideHeight = Str(file(15)) + ((Str(Label29.Text) - 15) / 300 * Str(file(15)))
            ' With glideHeight = 300 and glideAngle = 3°, glideHeight / tan(glideAngle) is about
            ' 5724 before nasRound.
            glideDistance = nasRound(glideHeight / Tan(radPerDeg * glideAngle), 10)
        Else
            glideHeight = Str(file(15))
            glideDistance = nasRound(glideHeight / Tan(radPerDeg * glideAngle), 10)
        End If
        ' This equals glideHeight·finalGroundSpeed/glideDistance, so glideHeight = 300,
        ' glideDistance = 5720 and finalGroundSpeed = 70 give 3.67, shown as 3.7.
        descentRate = glideHeight / (glideDistance / finalGroundSpeed)
        Label50.Text = Math.Round(descentRate, 1)
        Dim bankAngle As Integer
        Dim turn1Radius, turn2Radius, turn3Radius, turn4Radius, turn4GroundRadius As Integer
        bankAngle = CType(file(33), Integer)
        turn1Radius = CType(turn1Speed * turn1Speed / (9.80665 * Tan(radPerDeg * bankAngle)), Integer)
        turn1Time = CType(2 * pi * turn1Radius / turn1Speed * 0.25, Integer)
        turn2Radius = CType(turn2Speed * turn2Speed / (9.80665 * Tan(radPerDeg * bankAngle)), Integer)
        turn2Time = CType(2 * pi * turn2Radius / turn2Speed * 0.25, Integer)
        ' Turn 3 has no speed line of its own, so its radius and time use downwindSpeed.
        turn3Radius = CType(downwindSpeed * downwindSpeed / (9.80665 * Tan(radPerDeg * bankAngle)), Integer)
        turn3Time = CType(2 * pi * turn3Radius / downwindSpeed * 0.25, Integer)
        turn4Radius = CType(turn4Speed * turn4Speed / (9.80665 * Tan(radPerDeg * bankAngle)), Integer)
        turn4Time = CType(2 * pi * turn4Radius / turn4Speed * 0.25, Integer)
        Dim crosswindTime, crosswindTimeShift As Integer
        ' This is the straight distance left in file(7) after the two turn radii, divided by
        ' crosswindSpeed to give seconds. crosswindTimeShift then shifts it by the windAcross share
        ' and is subtracted when runwayAbove is True.
        crosswindTime = CType(((file(7) - (turn1Radius + turn2Radius)) / crosswindSpeed), Integer)
        ' This is the windAcross drift over the crosswind leg and both turns, converted to seconds
        ' at turn2GroundSpeed. With windAcross = 5, 60 s in total and turn2GroundSpeed = 45, it is
        ' 6.67, rounded to 7.
        crosswindTimeShift = CType(windAcross * (crosswindTime + (turn1Time + turn2Time)) / turn2GroundSpeed, Integer)
        If runwayAbove Then
            crosswindTime = crosswindTime - crosswindTimeShift
        Else
            crosswindTime = crosswindTime + crosswindTimeShift
        End If

        Dim downwindLength As Integer
        Dim downwindTime, turn4Shift, downwindShift, downwindTimeShift As Integer
        If Form1.RadioButton1.Checked = True Then
            ' Unlike most choices here, downwindLength keys on RadioButton1 directly, not on
            ' runwayAbove.
            downwindLength = file(35) + (file(36) - file(2))
        Else
            downwindLength = file(37) + (file(38) - file(5))
        End If
        ' downwindTimeShift is always subtracted, whatever the layout. downwindShift is the
        ' distance in metres that windAlong moves the aircraft during turns 3 and 4, and
        ' turn4Shift is the distance that windAcross moves it during turn 4.
        downwindTime = CType(downwindLength / downwindSpeed, Integer)
        downwindTimeShift = CType(windAlong * (downwindTime + turn3Time + turn4Time) / downwindGroundSpeed, Integer)
        downwindTime = downwindTime - downwindTimeShift
        downwindShift = CType(windAlong * (turn3Time + turn4Time), Integer)
        turn4Shift = CType(windAcross * turn4Time, Integer)

        ' This shortened downwind distance is the value used for Ugol2 and for the Sx reference
        ' points below, not downwindLength.
        downwindDistance = downwindLength - downwindShift
        turn4GroundRadius = CType(turn4GroundSpeed * turn4GroundSpeed / (9.80665 * Tan(radPerDeg * bankAngle)), Integer)
        Dim Ugol1, ugolPov, dopUgol, popr As Double
        Dim Ugol2, Ugol3, Bor3 As Integer
        If runwayAbove Then
            ' Ugol2 starts as atan(downwindDistance / file(7)) and is then replaced by heading
            ' plus its complement. For example, 2000 and 2000 give 45°, so the result is heading +
            ' 45 after Ugol.
            Ugol2 = CType(degPerRad * Atan(downwindDistance / file(7)), Integer)
            dopUgol = 90 - Ugol2
            ugolPov = Ugol(CType(heading + dopUgol, Short))
            Ugol2 = CType(ugolPov, Integer)
            Ugol3 = Ugol(CType(heading + 90, Short))
            ' Bor3 adds turn4Radius to the config distances, and Ugol1 is heading plus
            ' atan(turn4Radius / Bor3). For example, 400/4000 adds about 5.7°, before the popr
            ' correction from turn4Shift.
            Bor3 = CType(file(38) - file(5) + turn4Radius + file(35), Integer)
            Ugol1 = Ugol(CType(heading + (degPerRad * Atan(turn4Radius / Bor3)), Short))
            popr = degPerRad * Atan(turn4Shift / Bor3)
            ' popr is negated unless finalDrift is negative.
            If Math.Sign(finalDrift) = -1 Then
                popr = popr
            Else
                popr = -popr
            End If
            Ugol1 = Ugol(CType(Ugol1 + popr, Short))
            Label48.Text = glideDistance
        Else
            ' In this layout the angle is atan(file(7) / downwindDistance), subtracted from
            ' heading. Because `/` divides as Double, a downwindDistance of 0 gives atan(∞) = 90°
            ' instead of an error.
            Ugol2 = Ugol(CType(heading - (degPerRad * Atan(file(7) / downwindDistance)), Short))
            Ugol3 = Ugol(CType(heading - 90, Short))
            Bor3 = CType(file(36) - file(2) + turn4Radius + file(35), Integer)
            Ugol1 = Ugol(CType(heading - (degPerRad * Atan(turn4Radius / Bor3)), Short))
            popr = degPerRad * Atan(turn4Shift / Bor3)
            If Math.Sign(finalDrift) = -1 Then
                popr = popr
            Else
                popr = -popr
            End If
            Ugol1 = Ugol(CType(Ugol1 - popr, Short))
            Label48.Text = glideDistance
        End If
        ' runwayAbove selects one of two mirrored layouts, with the red rectangle at y 450 or y 188
        ' and the labels and reference points placed to match.
        If runwayAbove = False Then  ' миниатюра-картинка шнифтик
            ' Each marker triangle is filled black and labelled in red with its height rounded by
            ' nasRound with 5, inside parentheses.
            e.Graphics.DrawRectangle(Pens.Red, 703, 450, 18, 130)
            e.Graphics.FillRectangle(redBrush, 703, 450, 18, 130)
            Dim Points1() As Point = {New Point(712, 355), New Point(697, 380), New Point(727, 380)}
            e.Graphics.DrawPolygon(patternPen, Points1)
            e.Graphics.FillPolygon(blackBrush, Points1)
            graphicsObj.DrawString("(" & nasRound(CType(innerMarkerHeight, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 355)
            Dim Points2() As Point = {New Point(712, 255), New Point(727, 280), New Point(697, 280)}
            e.Graphics.DrawPolygon(patternPen, Points2)
            e.Graphics.FillPolygon(blackBrush, Points2)
            graphicsObj.DrawString("(" & nasRound(CType(outerMarkerHeight, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 255)
            ' The two extension lines at y 130 and 255 bound the double-arrowed dimension line at
            ' x 390. The pair at x 462 and 662 bounds the one at y 710.
            e.Graphics.DrawLine(extensionPen, 412, 130, 362, 130)
            e.Graphics.DrawLine(extensionPen, 412, 255, 362, 255)
            e.Graphics.DrawLine(extensionPen, 662, 688, 662, 738)
            e.Graphics.DrawLine(extensionPen, 462, 688, 462, 738)
            e.Graphics.DrawLine(dimensionPen, 390, 130, 390, 255)
            e.Graphics.DrawLine(dimensionPen, 662, 710, 462, 710)
            e.Graphics.DrawLine(pointerPen, 530, 180, 412, 130)
            e.Graphics.DrawLine(pointerPen, 530, 255, 412, 255)
            e.Graphics.DrawLine(pointerPen, 690, 200, 662, 80)

            ' Ugol1, Ugol2 and Ugol3 are drawn in blue, with Chr(176) as the degree sign.
            graphicsObj.DrawString(Ugol1 & Chr(176), drawFont, Brushes.Blue, 611, 170)
            graphicsObj.DrawString(Ugol2 & Chr(176), drawFont, Brushes.Blue, 490, 130)
            graphicsObj.DrawString(Ugol3 & Chr(176), drawFont, Brushes.Blue, 460, 215)
            graphicsObj.DrawString("(" & Str(file(14)) & ")", drawFont, Brushes.Black, 675, 40)
            graphicsObj.DrawString("(" & Str(file(13)) & ")", drawFont, Brushes.Black, 355, 40)
            graphicsObj.DrawString("(" & Str(file(12)) & ")", drawFont, Brushes.Black, 355, 700)
            graphicsObj.DrawString("(" & Str(file(11)) & ")", drawFont, Brushes.Black, 675, 700)

            e.Graphics.DrawLine(patternPen, 712, 380, 597, 380)
            e.Graphics.DrawLine(patternPen, 527, 380, 462, 380)

            e.Graphics.DrawArc(patternPen, 412, 280, 105, 99, 90, 90)

            ' The ground distance of the crosswind leg is its time times its ground speed, so 60 s
            ' at 45 m/s gives 2700 before nasRound.
            graphicsObj.DrawString(SecMin(downwindTime), drawFont, Brushes.Black, 305, 175)
            graphicsObj.DrawString(SecMin(crosswindTime), drawFont, Brushes.Black, 525, 715)
            graphicsObj.DrawString(nasRound(crosswindTime * crosswindGroundSpeed, 10), drawFont3, Brushes.Black, 535, 645)
            ' The top edge shows heading270 corrected by turn4Drift, and the inner edge shows
            ' heading90 corrected by crosswindDrift.
            graphicsObj.DrawString(Ugol(CType((heading270 - turn4Drift), Short)), drawFont, Brushes.Red, 532, 60)
            graphicsObj.DrawString(Ugol(CType((heading90 - crosswindDrift), Short)), drawFont, Brushes.Red, 532, 360)
            Dim baseTime, baseTimeShift As Integer
            ' baseTime is the part of file(7) left after turn 2, flown at turn2Speed. The
            ' windAcross shift is added in this layout and subtracted in the other.
            baseTime = CType((file(7) - turn2Radius) / turn2Speed, Integer)
            baseTimeShift = CType(windAcross * (baseTime + turn2Time) / turn2GroundSpeed, Integer)
            baseTime = baseTime + baseTimeShift
            graphicsObj.DrawString(SecMin(baseTime), drawFont, Brushes.Black, 525, 400)

            ' The translation is applied first, so the 270° rotation turns about (395, 415) and
            ' text at (0, 0) reads upward along the left side. The later RotateTransform(90)
            ' brings the total rotation to 360 while keeping the translation, so (133, 254) lands
            ' at about (528, 669) on the form.
            graphicsObj.TranslateTransform(395, 415)
            graphicsObj.RotateTransform(270)
            graphicsObj.DrawString(Ugol(CType((heading180 - downwindDrift), Short)), drawFont, Brushes.Red, 0, 0)
            graphicsObj.DrawString(nasRound((downwindLength - downwindShift), 10), drawFont3, Brushes.Black, 190, 25)
            graphicsObj.RotateTransform(90)
            graphicsObj.DrawString(Ugol(CType((heading90 - crosswindDrift), Short)), drawFont, Brushes.Red, 133, 254)
            Dim originX, originY As Integer
            Dim Sx1, Sx2, Sx3, Sx4, Sx5, Sx6, Sx7, Sx8, Sx9 As Integer
            Dim Sy1, Sy2, Sy3, Sy4, Sy5, Sy6 As Integer
            Dim tochka1, tochka2, tochka3, tochka4, tochka5, tochka6, tochka7, tochka8, tochka9 As Integer
            originX = CType(file(8), Integer)
            originY = CType(file(9), Integer)
            Sx1 = CType(originX + file(2), Integer)
            Sy1 = CType(originY + file(7), Integer)
            ' Each reference-point bearing is heading minus the angle of (Sx, Sy); the mirrored
            ' layout adds instead. The `/` divides as Double, so Sx = 0 with a nonzero Sy gives
            ' ±90° rather than an error.
            tochka1 = Ugol(CType(heading - (degPerRad * Atan((Sy1) / (Sx1))), Short))
            Sx2 = CType(originX + file(2) + downwindDistance, Integer)
            Sy2 = CType(originY + file(7), Integer)
            tochka2 = Ugol(CType(heading - (degPerRad * Atan((Sy2) / (Sx2))), Short))
            Sx3 = CType(originX + file(2) + downwindDistance + turn3Radius, Integer)
            Sy3 = CType(originY + file(7) - turn3Radius, Integer)
            tochka3 = Ugol(CType(heading - (degPerRad * Atan((Sy3) / (Sx3))), Short))
            Sx4 = CType(originX + file(2) + downwindDistance + turn3Radius, Integer)
            Sy4 = originY + turn3Radius
            tochka4 = Ugol(CType(heading - (degPerRad * Atan((Sy4) / (Sx4))), Short))
            Sx5 = CType(originX + file(2) + downwindDistance, Integer)
            Sy5 = originY
            tochka5 = Ugol(CType(heading - (degPerRad * Atan((Sy5) / (Sx5))), Short))
            Sx6 = CType(originX + downwindDistance / 2 + file(2), Integer)
            Sy6 = originY
            tochka6 = Ugol(CType(heading - (degPerRad * Atan((Sy6) / (Sx6))), Short))
            Sx7 = CType(originX + file(2), Integer)
            tochka7 = Ugol(CType(heading - (degPerRad * Atan((Sy6) / (Sx7))), Short))
            ' Sx8 lies half of file(2) − file(3) from originX.
            Sx8 = CType(originX + (file(2) - file(3)) / 2, Integer)
            tochka8 = Ugol(CType(heading - (degPerRad * Atan((Sy6) / (Sx8))), Short))
            'В1
            Sx9 = CType(originX + file(3), Integer)
            tochka9 = Ugol(CType(heading - (degPerRad * Atan((Sy6) / (Sx9))), Short))
            'В2
            If Form1.CheckBox1.Checked = True Then
                ' The transform is reset so that the point labels use plain form coordinates;
                ' otherwise they would still be shifted by (395, 415). When CheckBox1 is clear,
                ' the reset happens only at the end of the method.
                graphicsObj.ResetTransform()
                e.Graphics.FillEllipse(pointBrush, 405, 248, 14, 14)
                graphicsObj.DrawString(tochka1 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 253)
                e.Graphics.FillEllipse(pointBrush, 405, 123, 14, 14)
                graphicsObj.DrawString(tochka2 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 110)
                e.Graphics.FillEllipse(pointBrush, 455, 73, 14, 14)
                graphicsObj.DrawString(tochka3 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 455, 43)

                e.Graphics.FillEllipse(pointBrush, 655, 73, 14, 14)
                graphicsObj.DrawString(tochka4 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 625, 43) 'альфа4
                e.Graphics.FillEllipse(pointBrush, 705, 123, 14, 14)
                graphicsObj.DrawString(tochka5 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 123)
                e.Graphics.FillEllipse(pointBrush, 705, 195, 14, 14)
                graphicsObj.DrawString(tochka6 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 195)  'альфа6
                e.Graphics.FillEllipse(pointBrush, 705, 267, 14, 14)
                graphicsObj.DrawString(tochka7 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 260)  'альфа7
                e.Graphics.FillEllipse(pointBrush, 705, 317, 14, 14)
                graphicsObj.DrawString(tochka8 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 317) 'альфа5
                e.Graphics.FillEllipse(pointBrush, 705, 367, 14, 14)
                graphicsObj.DrawString(tochka9 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 382) 'альфа8
            End If
            ' The path runs along the red rectangle at x 712. The arrowhead is at its start (y
            ' 459) and the round end at y 569, so with windAngle = 0 the arrow points up.
            Dim myPath As GraphicsPath = New GraphicsPath
            Dim windPen As New Pen(Color.Green, 10)
            myPath.AddLine(712, 459, 712, 569) 'Полоса аэродрома
            Dim myMatrix As New Matrix
            windPen.StartCap = LineCap.ArrowAnchor
            windPen.EndCap = LineCap.RoundAnchor
            Dim windAngle As Integer = 0
            If runwayAbove Then
                windAngle = Ugol(CType((Form1.TextBox2.Text - CType(Label4.Text, Integer)) + 180, Short))
            Else
                windAngle = Ugol(CType((Form1.TextBox2.Text - CType(Label4.Text, Integer)), Short))
            End If
            ' This rotates the green arrow about (712, 514), the midpoint of its 459–569 path, by
            ' the course relative to heading, plus 180° when runwayAbove is True.
            myMatrix.RotateAt(windAngle, New PointF(712, 514))
            myPath.Transform(myMatrix)
            e.Graphics.DrawPath(windPen, myPath)
        Else   ' КАРТИНКА право 1я полоса
            ' In this layout the red rectangle is at y 188 and the markers are at y 405 and 505,
            ' the mirror of the other layout's positions.
            e.Graphics.DrawRectangle(Pens.Red, 703, 188, 18, 130)
            e.Graphics.FillRectangle(redBrush, 703, 188, 18, 130)
            Dim Points1() As Point = {New Point(712, 405), New Point(727, 430), New Point(697, 430)}
            e.Graphics.DrawPolygon(patternPen, Points1)
            e.Graphics.FillPolygon(blackBrush, Points1)
            graphicsObj.DrawString("(" & nasRound(CType(innerMarkerHeight, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 395)

            'выбор азимута
            Dim Points2() As Point = {New Point(712, 505), New Point(697, 530), New Point(727, 530)}
            e.Graphics.DrawPolygon(patternPen, Points2)
            e.Graphics.FillPolygon(blackBrush, Points2)
            graphicsObj.DrawString("(" & nasRound(CType(outerMarkerHeight, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 495)

            e.Graphics.DrawLine(extensionPen, 412, 505, 362, 505) 'удвоенные значения
            e.Graphics.DrawLine(extensionPen, 412, 638, 362, 638)
            e.Graphics.DrawLine(extensionPen, 662, 80, 662, 30)
            e.Graphics.DrawLine(extensionPen, 462, 80, 462, 30)
            e.Graphics.DrawLine(dimensionPen, 390, 505, 390, 638)
            e.Graphics.DrawLine(dimensionPen, 662, 50, 462, 50)
            'стрелки начальный курс
            e.Graphics.DrawLine(pointerPen, 530, 505, 412, 505)
            e.Graphics.DrawLine(pointerPen, 530, 588, 412, 638)
            e.Graphics.DrawLine(pointerPen, 690, 568, 662, 688)

            graphicsObj.DrawString(Ugol1 & Chr(176), drawFont, Brushes.Blue, 611, 568)
            graphicsObj.DrawString(Ugol2 & Chr(176), drawFont, Brushes.Blue, 465, 560)
            graphicsObj.DrawString(Ugol3 & Chr(176), drawFont, Brushes.Blue, 460, 465)

            graphicsObj.DrawString("(" & Str(file(19)) & ")", drawFont, Brushes.Black, 675, 40)
            graphicsObj.DrawString("(" & Str(file(20)) & ")", drawFont, Brushes.Black, 355, 40)
            graphicsObj.DrawString("(" & Str(file(21)) & ")", drawFont, Brushes.Black, 355, 700)
            graphicsObj.DrawString("(" & Str(file(22)) & ")", drawFont, Brushes.Black, 675, 700)
            graphicsObj.DrawString(SecMin(downwindTime), drawFont, Brushes.Black, 305, 550)
            graphicsObj.DrawString(SecMin(crosswindTime), drawFont, Brushes.Black, 525, 10)
            graphicsObj.DrawString(nasRound(crosswindTime * crosswindGroundSpeed, 10), drawFont3, Brushes.Black, 535, 95)
            e.Graphics.DrawLine(patternPen, 712, 430, 597, 430)
            e.Graphics.DrawLine(patternPen, 527, 430, 462, 430)
            e.Graphics.DrawArc(patternPen, 412, 430, 100, 100, -180, 90)
            ' In this layout both the top edge and the inner edge use crosswindDrift, subtracted
            ' from heading270 and added to heading90.
            graphicsObj.DrawString(Ugol(CType((heading270 - crosswindDrift), Short)), drawFont, Brushes.Red, 532, 60)
            graphicsObj.DrawString(Ugol(CType((heading90 + crosswindDrift), Short)), drawFont, Brushes.Red, 532, 410)
            Dim baseTime, baseTimeShift As Integer
            baseTime = CType((file(7) - turn2Radius) / turn2Speed, Integer)
            baseTimeShift = CType(windAcross * (baseTime + turn2Time) / turn2GroundSpeed, Integer)
            baseTime = baseTime - baseTimeShift
            graphicsObj.DrawString(SecMin(baseTime), drawFont, Brushes.Black, 525, 375)
            graphicsObj.TranslateTransform(395, 415)
            graphicsObj.RotateTransform(270)
            graphicsObj.DrawString(Ugol(CType((heading180 - downwindDrift), Short)), drawFont, Brushes.Red, 0, 0)
            graphicsObj.DrawString(nasRound((downwindLength - downwindShift), 10), drawFont3, Brushes.Black, -185, 25)
            graphicsObj.RotateTransform(90)
            graphicsObj.DrawString(Ugol(CType((heading90 + crosswindDrift), Short)), drawFont, Brushes.Red, 133, 254)
            Dim originX, originY As Integer
            Dim Sx1, Sx2, Sx3, Sx4, Sx5, Sx6, Sx7, Sx8, Sx9 As Integer
            Dim Sy1, Sy2, Sy3, Sy4, Sy5, Sy6 As Integer
            Dim tochka1, tochka2, tochka3, tochka4, tochka5, tochka6, tochka7, tochka8, tochka9 As Integer
            originX = CType(file(41) - file(8), Integer)
            originY = CType(file(9), Integer)
            Sx1 = CType(originX + file(5), Integer)
            Sy1 = CType(originY + file(7), Integer)
            tochka1 = Ugol(CType(heading + (degPerRad * Atan((Sy1) / (Sx1))), Short))
            Sx2 = CType(originX + file(5) + downwindDistance, Integer)
            Sy2 = CType(originY + file(7), Integer)
            tochka2 = Ugol(CType(heading + (degPerRad * Atan((Sy2) / (Sx2))), Short))
            Sx3 = CType(originX + file(5) + downwindDistance + turn3Radius, Integer)
            Sy3 = CType(originY + file(7) - turn3Radius, Integer)
            tochka3 = Ugol(CType(heading + (degPerRad * Atan((Sy3) / (Sx3))), Short))
            Sx4 = CType(originX + file(5) + downwindDistance + turn3Radius, Integer)
            Sy4 = originY + turn3Radius
            tochka4 = Ugol(CType(heading + (degPerRad * Atan((Sy4) / (Sx4))), Short))
            Sx5 = CType(originX + file(5) + downwindDistance, Integer)
            Sy5 = originY
            tochka5 = Ugol(CType(heading + (degPerRad * Atan((Sy5) / (Sx5))), Short))
            Sx6 = CType(originX + downwindDistance / 2 + file(5), Integer)
            Sy6 = originY
            tochka6 = Ugol(CType(heading + (degPerRad * Atan((Sy6) / (Sx6))), Short))
            Sx7 = CType(originX + file(5), Integer)
            tochka7 = Ugol(CType(heading + (degPerRad * Atan((Sy6) / (Sx7))), Short))
            Sx8 = CType(originX + (file(5) - file(6)) / 2, Integer)
            tochka8 = Ugol(CType(heading + (degPerRad * Atan((Sy6) / (Sx8))), Short))
            Sx9 = CType(originX + file(6), Integer)
            tochka9 = Ugol(CType(heading + (degPerRad * Atan((Sy6) / (Sx9))), Short))
            If Form1.CheckBox1.Checked = True Then
                graphicsObj.ResetTransform()
                e.Graphics.FillEllipse(pointBrush, 405, 498, 14, 14)
                graphicsObj.DrawString(tochka1 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 505)

                e.Graphics.FillEllipse(pointBrush, 405, 631, 14, 14)
                graphicsObj.DrawString(tochka2 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 638)
                e.Graphics.FillEllipse(pointBrush, 455, 681, 14, 14)
                graphicsObj.DrawString(tochka3 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 455, 700)
                e.Graphics.FillEllipse(pointBrush, 655, 681, 14, 14)
                graphicsObj.DrawString(tochka4 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 625, 700)
                e.Graphics.FillEllipse(pointBrush, 705, 631, 14, 14)
                graphicsObj.DrawString(tochka5 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 631)
                e.Graphics.FillEllipse(pointBrush, 705, 581, 14, 14)
                graphicsObj.DrawString(tochka6 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 581)
                e.Graphics.FillEllipse(pointBrush, 705, 517, 14, 14)
                graphicsObj.DrawString(tochka7 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 510)
                e.Graphics.FillEllipse(pointBrush, 705, 467, 14, 14)
                graphicsObj.DrawString(tochka8 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 467)
                e.Graphics.FillEllipse(pointBrush, 705, 417, 14, 14)
                graphicsObj.DrawString(tochka9 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 400)
            End If
            Dim myPath As GraphicsPath = New GraphicsPath
            Dim windPen As New Pen(Color.Green, 10)
            myPath.AddLine(712, 197, 712, 307) 'Полоса аэродрома
            Dim myMatrix As New Matrix
            windPen.StartCap = LineCap.ArrowAnchor
            windPen.EndCap = LineCap.RoundAnchor
            Dim windAngle As Integer = 0
            If runwayAbove Then
                windAngle = Ugol(CType((Form1.TextBox2.Text - CType(Label4.Text, Integer)) + 180, Short))
            Else
                windAngle = Ugol(CType(Form1.TextBox2.Text - CType(Label4.Text, Integer), Short))
            End If
            ' The arrow turns about (712, 252), the midpoint of its 197–307 path.
            myMatrix.RotateAt(windAngle, New PointF(712, 252))
            myPath.Transform(myMatrix)
            e.Graphics.DrawPath(windPen, myPath)
        End If
        ' graphicsObj came from CreateGraphics in this method, so it is disposed at the end of a
        ' paint that draws to the end.
        graphicsObj.ResetTransform()
        graphicsObj.Dispose()
        ' Exit Sub keeps a normal paint from falling through into PaintError, which would close
        ' the form.
        Exit Sub
PaintError:
        ' The form is closed and Form1 is shown before the message box, so the message appears
        ' over Form1 with the text of whichever statement failed.
        Me.Close()
        Form1.Show()
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
End Class
