Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.IO
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paint handler that draws the fixed runway outline and reads config.ini on each paint. It
    ''' then draws one of two mirrored layouts with the computed headings, times and distances.
    ''' </summary>
    Private Sub Form2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A failing statement (a missing config.ini, a short file, text that is not a number) stops
        ' the drawing: the error is shown, the panel closes and Form1 comes back.
        On Error GoTo PaintError
        Dim patternPen As New Pen(Color.Black, 5)
        Dim extensionPen As New Pen(Color.Black, 3)
        Dim dimensionPen As New Pen(Color.Black, 3)
        Dim pointerPen As New Pen(Color.Black, 3)
        Dim arrowCap, arrowCap2 As AdjustableArrowCap
        arrowCap = New AdjustableArrowCap(3, 12)
        arrowCap2 = New AdjustableArrowCap(3, 12)
        dimensionPen.CustomStartCap = arrowCap
        ' pointerPen gets only a start arrow, for pointers; dimensionPen has arrows at both ends,
        ' for dimension lines.
        pointerPen.CustomStartCap = arrowCap
        dimensionPen.CustomEndCap = arrowCap2
        e.Graphics.RotateTransform(0)
        e.Graphics.DrawLine(patternPen, 412, 130, 412, 350) ' начало взлетки
        e.Graphics.DrawLine(patternPen, 412, 418, 412, 638)
        e.Graphics.DrawLine(patternPen, 712, 130, 712, 638)
        ' The 100×100 bounding boxes give radius-50 quarter-circle corners that join the straight
        ' edges at x 412/712 and y 80/688.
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
        ConfigPath = My.Computer.FileSystem.CurrentDirectory
        ConfigPath = ConfigPath & "\config.ini"
        Dim reader As StreamReader
        reader = My.Computer.FileSystem.OpenTextFileReader(ConfigPath)
        config = reader.ReadToEnd
        ' Settings are read by zero-based line index after splitting on CRLF. Inserting or
        ' removing a line in config.ini shifts every field used below, and a file with LF-only
        ' endings becomes a single element.
        file = Split(config, vbNewLine)
        reader.Close()
        Dim runwayAbove As Boolean, course1RunwayAbove As String 'разворотная полоса 1-я пол. шнифтик =1, 2-я - шнифтик= 0
        course1RunwayAbove = file(26)
        If (course1RunwayAbove = "True" And Form1.RadioButton1.Checked = True) Or (course1RunwayAbove = "False" And Form1.RadioButton2.Checked = True) Then
            runwayAbove = True
        Else
            runwayAbove = False
        End If
        Dim brush As New SolidBrush(Color.Red)
        Dim brush1 As New SolidBrush(Color.Black)
        Dim brush2 As New SolidBrush(Color.SteelBlue)
        Dim drawFont As Font = New Font("Arial", 24, FontStyle.Bold)
        Dim drawFont2 As Font = New Font("Arial", 18, FontStyle.Bold)
        Dim drawFont3 As Font = New Font("Arial", 14, FontStyle.Bold)
        Dim graphicsObj As Graphics = Me.CreateGraphics()
        Dim rasCM As String

        Dim rasporYM As String
        Label29.Text = Form1.TextBox6.Text
        ' Below 15, each length is scaled by (1 - (v - 15) / 300), where v is the Label29 value.
        ' For file(16) = 1000 and v = -15 that gives 1000 + 100 = 1100. At exactly 15 the factor
        ' is 1, so this test and the <= 15 test further down agree.
        If CType(Label29.Text, Double) < 15 Then
            If Form1.RadioButton1.Checked = True Then
                rasporYM = CType(Str(file(16)) - ((Str(Label29.Text) - 15) / 300 * Str(file(16))), String)
                rasCM = CType(Str(file(17)) - ((Label29.Text - 15) / 300 * Str(file(17))), String)
            Else
                rasporYM = CType(Str(file(24)) - ((Label29.Text - 15) / 300 * Str(file(24))), String)
                rasCM = CType(Str(file(25)) - ((Label29.Text - 15) / 300 * Str(file(25))), String)
            End If
        Else
            If Form1.RadioButton1.Checked = True Then
                rasporYM = CType(file(16), String)
                rasCM = CType(file(17), String)
            Else
                rasporYM = CType(file(24), String)
                rasCM = CType(file(25), String)
            End If
        End If
        Dim rr6i As Object
        Dim Bsvet5, Bsvet8, Bsvet7 As Integer
        rr6i = CType(Label4.Text, Integer)  ' угол мест исходной верхней полуплоскости
        ' These are headings at +90, +180 and +270 from rr6i, brought back under 360, so rr6i =
        ' 300 gives 30, 120 and 210. A sum of exactly 360 is kept as 360 (rr6i = 270 gives Bsvet5
        ' = 360), never 0.
        Bsvet5 = CType(rr6i + 90, Integer)
        Bsvet8 = CType(rr6i + 180, Integer)
        Bsvet7 = CType(rr6i + 270, Integer)
        If rr6i = 360 Then
            Bsvet5 = CType(rr6i - 270, Integer)
            Bsvet8 = CType(rr6i - 180, Integer)
            Bsvet7 = CType(rr6i - 90, Integer)
        End If
        If Bsvet5 > 360 Then
            Bsvet5 = CType(rr6i - 270, Integer)
        End If
        If Bsvet8 > 360 Then
            Bsvet8 = CType(rr6i - 180, Integer)
        End If
        If Bsvet7 > 360 Then
            Bsvet7 = CType(rr6i - 90, Integer)
        End If
        Dim L1, L2 As Double
        Dim LL As Double
        Dim U1, U3, ty, nexin, Skx99, XrQ1 As Double
        ' Division by 3.6 is the km/h to m/s conversion, matching the 9.80665 m/s² used in the
        ' turn formulas below; 360 becomes 100.
        LL = CType(Label14.Text, Double) / 3.6
        Dim m001, m002, m003, m004, m005 As Double
        m001 = CType(file(28), Double) / 3.6
        m002 = CType(file(48), Double) / 3.6
        m003 = CType(file(29), Double) / 3.6
        m004 = CType(file(30), Double) / 3.6
        m005 = CType(file(31), Double) / 3.6
        Dim m006 As Double
        m006 = CType(file(32), Double) / 3.6
        Dim psi As Double
        Dim bos1 As Double
        Dim PLT, mnm As Double
        Dim X90, Y90 As Double
        Dim boryY1, boryS As Double
        Dim borPY As Double
        ' 4·atan(1) is π; nexin converts radians to degrees and U1 converts degrees to radians.
        mnm = 4 * Atan(1)
        nexin = 180 / mnm
        U1 = mnm / 180
        psi = CType(Form1.TextBox2.Text, Double) - CType(Label4.Text, Integer) 'курс от северной части полуплоскости
        ' L1 is the component of LL at right angles to heading rr6i and L2 the component along it,
        ' since sin(90 - psi) equals cos(psi). With psi = 30° and LL = 10, L1 = 5 and L2 ≈ 8.66.
        L1 = LL * Sin(U1 * psi) 'десантурная дальность цели
        L2 = LL * Sin(U1 * (90 - psi))
        bos1 = Ugol(CType(Form1.TextBox2.Text - CType(Label4.Text, Integer), Short))

        ' Courses more than 90° away from rr6i take this branch, where |L2| is added to m001 and
        ' m006 instead of subtracted.
        If bos1 > 90 And bos1 < 270 Then 'для работы вблизи точки ФТО цели находящейся за ТО
            Dim bosCOSYM As Double
            bosCOSYM = (CType(Form1.TextBox2.Text, Double) - 360) - CType(Label4.Text, Integer) 'курс от северной части полуплоскости
            bosCOSYM = 180 - bosCOSYM
            Skx99 = L1 / m006
            Skx99 = nexin * Atan((Skx99))
            If Math.Sign(bosCOSYM) = -1 Then
                Skx99 = -Skx99
            Else
                Skx99 = -Skx99
            End If
            XrQ1 = L2 / m002
            XrQ1 = nexin * Atan((XrQ1))
            ty = L1 / m004
            ty = nexin * Atan((ty))
            ' In this half XrQ1 is positive when runwayAbove is True; the other branch uses the
            ' reverse sign.
            If runwayAbove Then
                XrQ1 = Math.Abs(XrQ1)
            Else
                XrQ1 = -Math.Abs(XrQ1)
            End If
            ' U3 always ends with the sign opposite to XrQ1 (negated when XrQ1 is zero or
            ' positive).
            U3 = Math.Abs(L2) / m005
            U3 = nexin * Atan((U3))
            If Math.Sign(XrQ1) = -1 Then
                U3 = U3
            Else
                U3 = -U3
            End If
            X90 = m001 + Math.Abs(L2)
            PLT = m006 + Math.Abs(L2)
            boryS = m003 + L1
            boryY1 = m002 + L1
            borPY = m004 - Math.Abs(L2)
            Y90 = m005 + L1
            ' This block sets the boryS, boryY1 and Y90 values used below, and it is identical in
            ' both halves.
            If runwayAbove Then
                boryS = m003 + L1
                boryY1 = m002 + L1
                Y90 = m005 - L1
            Else
                boryS = m003 - L1
                boryY1 = m002 - L1
                Y90 = m005 + L1
            End If
        Else
            Skx99 = L1 / m006
            Skx99 = nexin * Atan((Skx99))
            If Math.Sign(psi) = -1 Then
                Skx99 = -Skx99
            Else
                Skx99 = -Skx99
            End If
            XrQ1 = L2 / m002
            XrQ1 = nexin * Atan((XrQ1))
            ty = L1 / m004
            ty = nexin * Atan((ty))
            If runwayAbove Then
                XrQ1 = -Math.Abs(XrQ1)
            Else
                XrQ1 = Math.Abs(XrQ1)
            End If
            U3 = Math.Abs(L2) / m005
            U3 = nexin * Atan((U3))
            If Math.Sign(XrQ1) = -1 Then
                U3 = U3
            Else
                U3 = -U3
            End If
            X90 = m001 - Math.Abs(L2)
            PLT = m006 - Math.Abs(L2)
            boryS = m003 - L1
            boryY1 = m002 - L1
            borPY = m004 + Math.Abs(L2)
            Y90 = m005 - L1

            If runwayAbove Then
                boryS = m003 + L1
                boryY1 = m002 + L1
                Y90 = m005 - L1
            Else
                boryS = m003 - L1
                boryY1 = m002 - L1
                Y90 = m005 + L1
            End If
        End If
        Dim zaryadka, zaryadka2, zaryadka6, zaryadka8 As Integer
        Dim Rr1x1 As Integer
        ' Label8 shows the Ugol value of rr6i minus the rounded Skx99 that Label41 also shows.
        Label31.Text = Ugol(CShort(CInt(Label4.Text)))
        Label41.Text = Math.Round(Skx99)
        Label8.Text = Ugol(CShort(CInt(Label4.Text))) - Math.Round(Skx99)
        Dim K As Integer
        If runwayAbove Then
            K = file(5) - file(6)
        Else
            K = file(2) - file(3)
        End If
        Label57.Text = Ugol(CType(nexin * Atan(K / file(7)), Short)) & Chr(176)
        Label59.Text = Math.Round(nexin * Atan(K / file(7)), 1) & Chr(176)
        Dim razdelin_okoneptoIsh, razdelin_okongIsh As Object
        Dim razdelin_okonept As Object
        razdelin_okoneptoIsh = Split(file(39), ",")
        razdelin_okongIsh = Split(file(40), ",")
        If runwayAbove = False Then ' минуты секунды
            razdelin_okonept = razdelin_okoneptoIsh
        Else
            razdelin_okonept = razdelin_okongIsh
        End If
        Dim ncN As Object
        ' The "a,b" pair from config is read as a + b/60, so "3,30" gives 3.5, which is then used
        ' as an angle in degrees. Both config fields need at least two comma-separated parts.
        ncN = (razdelin_okonept(0) * 60 + razdelin_okonept(1)) / 60
        Dim Fx, S, hB As Double
        If Label29.Text <= 15 Then
            S = Str(file(15)) + ((Str(Label29.Text) - 15) / 300 * Str(file(15)))
            ' With S = 300 and ncN = 3°, S / tan(ncN) is about 5724 before nasRound.
            hB = nasRound(S / Tan(U1 * ncN), 10)
        Else
            S = Str(file(15))
            hB = nasRound(S / Tan(U1 * ncN), 10)
        End If
        ' This equals S·PLT/hB, so S = 300, hB = 5720 and PLT = 70 give 3.67, shown as 3.7.
        Fx = S / (hB / PLT)
        Label50.Text = Math.Round(Fx, 1)
        Dim y1 As Integer
        Dim Z3, z4, Z5, Z6, Z7 As Integer
        y1 = CType(file(33), Integer)
        ' This is the standard-gravity turn radius r = v² / (g·tan(angle)), with the angle in
        ' degrees from file(33). At 100 m/s and 30° it gives about 1766 m.
        Z3 = CType(m001 * m001 / (9.80665 * Tan(U1 * y1)), Integer)
        ' This is the time for a quarter circle, 2πr / v / 4, so 1766 m at 100 m/s gives about 28
        ' s. CType to Integer rounds halves to even.
        zaryadka2 = CType(2 * mnm * Z3 / m001 * 0.25, Integer)
        z4 = CType(m003 * m003 / (9.80665 * Tan(U1 * y1)), Integer)
        zaryadka = CType(2 * mnm * z4 / m003 * 0.25, Integer)
        Z5 = CType(m004 * m004 / (9.80665 * Tan(U1 * y1)), Integer)
        zaryadka6 = CType(2 * mnm * Z5 / m004 * 0.25, Integer)
        Z6 = CType(m005 * m005 / (9.80665 * Tan(U1 * y1)), Integer)
        zaryadka8 = CType(2 * mnm * Z6 / m005 * 0.25, Integer)
        Dim Skx25, Sq As Integer
        ' This is the straight distance left in file(7) after the two turn radii, divided by speed
        ' m002 to give seconds. Sq then shifts it by the L1 share and is subtracted when runwayAbove
        ' is True.
        Skx25 = CType(((file(7) - (Z3 + z4)) / m002), Integer)
        Sq = CType(L1 * (Skx25 + (zaryadka2 + zaryadka)) / boryS, Integer)
        If runwayAbove Then
            Skx25 = Skx25 - Sq
        Else
            Skx25 = Skx25 + Sq
        End If

        Dim Bor2 As Integer
        Dim Uh2, rac, Sr3, Rr12 As Integer
        If Form1.RadioButton1.Checked = True Then
            ' Unlike most choices here, Bor2 keys on RadioButton1 directly, not on runwayAbove.
            Bor2 = file(35) + (file(36) - file(2))
        Else
            Bor2 = file(37) + (file(38) - file(5))
        End If
        Uh2 = CType(Bor2 / m004, Integer)
        Rr12 = CType(L2 * (Uh2 + zaryadka6 + zaryadka8) / borPY, Integer)
        Uh2 = Uh2 - Rr12
        Sr3 = CType(L2 * (zaryadka6 + zaryadka8), Integer)
        rac = CType(L1 * zaryadka8, Integer)

        Rr1x1 = Bor2 - Sr3
        Z7 = CType(Y90 * Y90 / (9.80665 * Tan(U1 * y1)), Integer)
        Dim Ugol1, ugolPov, dopUgol, popr As Double
        Dim Ugol2, Ugol3, Bor3 As Integer
        If runwayAbove Then
            Ugol2 = CType(nexin * Atan(Rr1x1 / file(7)), Integer)
            dopUgol = 90 - Ugol2
            ugolPov = Ugol(CType(rr6i + dopUgol, Short))
            Ugol2 = CType(ugolPov, Integer)
            Ugol3 = Ugol(CType(rr6i + 90, Short))
            Bor3 = CType(file(38) - file(5) + Z6 + file(35), Integer)
            Ugol1 = Ugol(CType(rr6i + (nexin * Atan(Z6 / Bor3)), Short))
            popr = nexin * Atan(rac / Bor3)
            ' popr is negated unless Skx99 is negative.
            If Math.Sign(Skx99) = -1 Then
                popr = popr
            Else
                popr = -popr
            End If
            Ugol1 = Ugol(CType(Ugol1 + popr, Short))
            Label48.Text = hB
        Else
            Ugol2 = Ugol(CType(rr6i - (nexin * Atan(file(7) / Rr1x1)), Short))
            Ugol3 = Ugol(CType(rr6i - 90, Short))
            Bor3 = CType(file(36) - file(2) + Z6 + file(35), Integer)
            Ugol1 = Ugol(CType(rr6i - (nexin * Atan(Z6 / Bor3)), Short))
            popr = nexin * Atan(rac / Bor3)
            If Math.Sign(Skx99) = -1 Then
                popr = popr
            Else
                popr = -popr
            End If
            Ugol1 = Ugol(CType(Ugol1 - popr, Short))
            Label48.Text = hB
        End If
        ' runwayAbove selects one of two mirrored layouts, with the red rectangle at y 450 or y 188
        ' and the labels and reference points placed to match.
        If runwayAbove = False Then  ' миниатюра-картинка шнифтик
            e.Graphics.DrawRectangle(Pens.Red, 703, 450, 18, 130)
            e.Graphics.FillRectangle(brush, 703, 450, 18, 130)
            Dim Points1() As Point = {New Point(712, 355), New Point(697, 380), New Point(727, 380)}
            e.Graphics.DrawPolygon(patternPen, Points1)
            e.Graphics.FillPolygon(brush1, Points1)
            graphicsObj.DrawString("(" & nasRound(CType(rasCM, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 355)
            Dim Points2() As Point = {New Point(712, 255), New Point(727, 280), New Point(697, 280)}
            e.Graphics.DrawPolygon(patternPen, Points2)
            e.Graphics.FillPolygon(brush1, Points2)
            graphicsObj.DrawString("(" & nasRound(CType(rasporYM, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 255)
            e.Graphics.DrawLine(extensionPen, 412, 130, 362, 130)
            e.Graphics.DrawLine(extensionPen, 412, 255, 362, 255)
            e.Graphics.DrawLine(extensionPen, 662, 688, 662, 738)
            e.Graphics.DrawLine(extensionPen, 462, 688, 462, 738)
            e.Graphics.DrawLine(dimensionPen, 390, 130, 390, 255)
            e.Graphics.DrawLine(dimensionPen, 662, 710, 462, 710)
            e.Graphics.DrawLine(pointerPen, 530, 180, 412, 130)
            e.Graphics.DrawLine(pointerPen, 530, 255, 412, 255)
            e.Graphics.DrawLine(pointerPen, 690, 200, 662, 80)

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

            graphicsObj.DrawString(SecMin(Uh2), drawFont, Brushes.Black, 305, 175)
            graphicsObj.DrawString(SecMin(Skx25), drawFont, Brushes.Black, 525, 715)
            graphicsObj.DrawString(nasRound(Skx25 * boryY1, 10), drawFont3, Brushes.Black, 535, 645)
            graphicsObj.DrawString(Ugol(CType((Bsvet7 - U3), Short)), drawFont, Brushes.Red, 532, 60)
            graphicsObj.DrawString(Ugol(CType((Bsvet5 - XrQ1), Short)), drawFont, Brushes.Red, 532, 360)
            'графики 1 линия ОК
            Dim H1, Sh1 As Integer
            H1 = CType((file(7) - z4) / m003, Integer)
            Sh1 = CType(L1 * (H1 + zaryadka) / boryS, Integer)
            H1 = H1 + Sh1
            graphicsObj.DrawString(SecMin(H1), drawFont, Brushes.Black, 525, 400)

            ' graphicsObj comes from CreateGraphics and is separate from e.Graphics, so these
            ' transforms move only the text drawn through it, never the shapes. With 270° applied,
            ' a point (x, y) lands at (395 + y, 415 - x), so the label at (190, 25) appears near
            ' (420, 225).
            graphicsObj.TranslateTransform(395, 415)
            graphicsObj.RotateTransform(270)
            graphicsObj.DrawString(Ugol(CType((Bsvet8 - ty), Short)), drawFont, Brushes.Red, 0, 0)
            graphicsObj.DrawString(nasRound((Bor2 - Sr3), 10), drawFont3, Brushes.Black, 190, 25)
            ' Adding 90° to the 270° cancels the rotation but keeps the (395, 415) translation, so
            ' (133, 254) lands at (528, 669).
            graphicsObj.RotateTransform(90)
            graphicsObj.DrawString(Ugol(CType((Bsvet5 - XrQ1), Short)), drawFont, Brushes.Red, 133, 254)
            Dim SN1Z, SN1Y As Integer
            Dim Sx1, Sx2, Sx3, Sx4, Sx5, Sx6, Sx7, Sx8, Sx9 As Integer
            Dim Sy1, Sy2, Sy3, Sy4, Sy5, Sy6 As Integer
            Dim tochka1, tochka2, tochka3, tochka4, tochka5, tochka6, tochka7, tochka8, tochka9 As Integer
            SN1Z = CType(file(8), Integer)
            SN1Y = CType(file(9), Integer)
            Sx1 = CType(SN1Z + file(2), Integer)
            Sy1 = CType(SN1Y + file(7), Integer)
            ' Each reference-point bearing is rr6i minus the angle of (Sx, Sy); the mirrored
            ' layout adds instead. The `/` divides as Double, so Sx = 0 with a nonzero Sy gives
            ' ±90° rather than an error.
            tochka1 = Ugol(CType(rr6i - (nexin * Atan((Sy1) / (Sx1))), Short))
            Sx2 = CType(SN1Z + file(2) + Rr1x1, Integer)
            Sy2 = CType(SN1Y + file(7), Integer)
            tochka2 = Ugol(CType(rr6i - (nexin * Atan((Sy2) / (Sx2))), Short))
            Sx3 = CType(SN1Z + file(2) + Rr1x1 + Z5, Integer)
            Sy3 = CType(SN1Y + file(7) - Z5, Integer)
            tochka3 = Ugol(CType(rr6i - (nexin * Atan((Sy3) / (Sx3))), Short))
            Sx4 = CType(SN1Z + file(2) + Rr1x1 + Z5, Integer)
            Sy4 = SN1Y + Z5
            tochka4 = Ugol(CType(rr6i - (nexin * Atan((Sy4) / (Sx4))), Short))
            Sx5 = CType(SN1Z + file(2) + Rr1x1, Integer)
            Sy5 = SN1Y
            tochka5 = Ugol(CType(rr6i - (nexin * Atan((Sy5) / (Sx5))), Short))
            Sx6 = CType(SN1Z + Rr1x1 / 2 + file(2), Integer)
            Sy6 = SN1Y
            tochka6 = Ugol(CType(rr6i - (nexin * Atan((Sy6) / (Sx6))), Short))
            Sx7 = CType(SN1Z + file(2), Integer)
            tochka7 = Ugol(CType(rr6i - (nexin * Atan((Sy6) / (Sx7))), Short))
            Sx8 = CType(SN1Z + (file(2) - file(3)) / 2, Integer)
            tochka8 = Ugol(CType(rr6i - (nexin * Atan((Sy6) / (Sx8))), Short))
            'В1
            Sx9 = CType(SN1Z + file(3), Integer)
            tochka9 = Ugol(CType(rr6i - (nexin * Atan((Sy6) / (Sx9))), Short))
            'В2
            If Form1.CheckBox1.Checked = True Then
                ' The markers use plain form coordinates, so the translation left from the rotated
                ' labels is cleared first.
                graphicsObj.ResetTransform()
                e.Graphics.FillEllipse(brush2, 405, 248, 14, 14)
                graphicsObj.DrawString(tochka1 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 253)
                e.Graphics.FillEllipse(brush2, 405, 123, 14, 14)
                graphicsObj.DrawString(tochka2 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 110)
                e.Graphics.FillEllipse(brush2, 455, 73, 14, 14)
                graphicsObj.DrawString(tochka3 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 455, 43)

                e.Graphics.FillEllipse(brush2, 655, 73, 14, 14)
                graphicsObj.DrawString(tochka4 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 625, 43) 'альфа4
                e.Graphics.FillEllipse(brush2, 705, 123, 14, 14)
                graphicsObj.DrawString(tochka5 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 123)
                e.Graphics.FillEllipse(brush2, 705, 195, 14, 14)
                graphicsObj.DrawString(tochka6 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 195)  'альфа6
                e.Graphics.FillEllipse(brush2, 705, 267, 14, 14)
                graphicsObj.DrawString(tochka7 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 260)  'альфа7
                e.Graphics.FillEllipse(brush2, 705, 317, 14, 14)
                graphicsObj.DrawString(tochka8 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 317) 'альфа5
                e.Graphics.FillEllipse(brush2, 705, 367, 14, 14)
                graphicsObj.DrawString(tochka9 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 382) 'альфа8
            End If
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
            ' the course relative to rr6i, plus 180° when runwayAbove is True.
            myMatrix.RotateAt(windAngle, New PointF(712, 514))
            myPath.Transform(myMatrix)
            e.Graphics.DrawPath(windPen, myPath)
        Else   ' КАРТИНКА право 1я полоса
            e.Graphics.DrawRectangle(Pens.Red, 703, 188, 18, 130)
            e.Graphics.FillRectangle(brush, 703, 188, 18, 130)
            Dim Points1() As Point = {New Point(712, 405), New Point(727, 430), New Point(697, 430)}
            e.Graphics.DrawPolygon(patternPen, Points1)
            e.Graphics.FillPolygon(brush1, Points1)
            graphicsObj.DrawString("(" & nasRound(CType(rasCM, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 395)

            'выбор азимута
            Dim Points2() As Point = {New Point(712, 505), New Point(697, 530), New Point(727, 530)}
            e.Graphics.DrawPolygon(patternPen, Points2)
            e.Graphics.FillPolygon(brush1, Points2)
            graphicsObj.DrawString("(" & nasRound(CType(rasporYM, Double), 5) & ")", drawFont, System.Drawing.Brushes.Red, 735, 495)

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
            graphicsObj.DrawString(SecMin(Uh2), drawFont, Brushes.Black, 305, 550)
            graphicsObj.DrawString(SecMin(Skx25), drawFont, Brushes.Black, 525, 10)
            graphicsObj.DrawString(nasRound(Skx25 * boryY1, 10), drawFont3, Brushes.Black, 535, 95)
            e.Graphics.DrawLine(patternPen, 712, 430, 597, 430)
            e.Graphics.DrawLine(patternPen, 527, 430, 462, 430)
            e.Graphics.DrawArc(patternPen, 412, 430, 100, 100, -180, 90)
            graphicsObj.DrawString(Ugol(CType((Bsvet7 - XrQ1), Short)), drawFont, Brushes.Red, 532, 60)
            graphicsObj.DrawString(Ugol(CType((Bsvet5 + XrQ1), Short)), drawFont, Brushes.Red, 532, 410)
            'графики 1 линия ОК
            Dim H1, Sh1 As Integer
            H1 = CType((file(7) - z4) / m003, Integer)
            Sh1 = CType(L1 * (H1 + zaryadka) / boryS, Integer)
            H1 = H1 - Sh1
            graphicsObj.DrawString(SecMin(H1), drawFont, Brushes.Black, 525, 375)
            ' This uses the same frame as the other layout, so (-185, 25) lands near (420, 600),
            ' below the centre instead of above it.
            graphicsObj.TranslateTransform(395, 415)
            graphicsObj.RotateTransform(270)
            graphicsObj.DrawString(Ugol(CType((Bsvet8 - ty), Short)), drawFont, Brushes.Red, 0, 0)
            graphicsObj.DrawString(nasRound((Bor2 - Sr3), 10), drawFont3, Brushes.Black, -185, 25)
            graphicsObj.RotateTransform(90)
            graphicsObj.DrawString(Ugol(CType((Bsvet5 + XrQ1), Short)), drawFont, Brushes.Red, 133, 254)
            Dim NepadGorX1, SN1Y As Integer
            Dim Sx1, Sx2, Sx3, Sx4, Sx5, Sx6, Sx7, Sx8, Sx9 As Integer
            Dim Sy1, Sy2, Sy3, Sy4, Sy5, Sy6 As Integer
            Dim tochka1, tochka2, tochka3, tochka4, tochka5, tochka6, tochka7, tochka8, tochka9 As Integer
            ' In this layout x is measured as file(41) minus file(8), and the runway offsets come
            ' from file(5) and file(6) instead of file(2) and file(3).
            NepadGorX1 = CType(file(41) - file(8), Integer)
            SN1Y = CType(file(9), Integer)
            Sx1 = CType(NepadGorX1 + file(5), Integer)
            Sy1 = CType(SN1Y + file(7), Integer)
            tochka1 = Ugol(CType(rr6i + (nexin * Atan((Sy1) / (Sx1))), Short))
            Sx2 = CType(NepadGorX1 + file(5) + Rr1x1, Integer)
            Sy2 = CType(SN1Y + file(7), Integer)
            tochka2 = Ugol(CType(rr6i + (nexin * Atan((Sy2) / (Sx2))), Short))
            Sx3 = CType(NepadGorX1 + file(5) + Rr1x1 + Z5, Integer)
            Sy3 = CType(SN1Y + file(7) - Z5, Integer)
            tochka3 = Ugol(CType(rr6i + (nexin * Atan((Sy3) / (Sx3))), Short))
            Sx4 = CType(NepadGorX1 + file(5) + Rr1x1 + Z5, Integer)
            Sy4 = SN1Y + Z5
            tochka4 = Ugol(CType(rr6i + (nexin * Atan((Sy4) / (Sx4))), Short))
            Sx5 = CType(NepadGorX1 + file(5) + Rr1x1, Integer)
            Sy5 = SN1Y
            tochka5 = Ugol(CType(rr6i + (nexin * Atan((Sy5) / (Sx5))), Short))
            Sx6 = CType(NepadGorX1 + Rr1x1 / 2 + file(5), Integer)
            Sy6 = SN1Y
            tochka6 = Ugol(CType(rr6i + (nexin * Atan((Sy6) / (Sx6))), Short))
            Sx7 = CType(NepadGorX1 + file(5), Integer)
            tochka7 = Ugol(CType(rr6i + (nexin * Atan((Sy6) / (Sx7))), Short))
            Sx8 = CType(NepadGorX1 + (file(5) - file(6)) / 2, Integer)
            tochka8 = Ugol(CType(rr6i + (nexin * Atan((Sy6) / (Sx8))), Short))
            Sx9 = CType(NepadGorX1 + file(6), Integer)
            tochka9 = Ugol(CType(rr6i + (nexin * Atan((Sy6) / (Sx9))), Short))
            If Form1.CheckBox1.Checked = True Then
                graphicsObj.ResetTransform()
                e.Graphics.FillEllipse(brush2, 405, 498, 14, 14)
                graphicsObj.DrawString(tochka1 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 505)

                e.Graphics.FillEllipse(brush2, 405, 631, 14, 14)
                graphicsObj.DrawString(tochka2 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 420, 638)
                e.Graphics.FillEllipse(brush2, 455, 681, 14, 14)
                graphicsObj.DrawString(tochka3 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 455, 700)
                e.Graphics.FillEllipse(brush2, 655, 681, 14, 14)
                graphicsObj.DrawString(tochka4 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 625, 700)
                e.Graphics.FillEllipse(brush2, 705, 631, 14, 14)
                graphicsObj.DrawString(tochka5 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 631)
                e.Graphics.FillEllipse(brush2, 705, 581, 14, 14)
                graphicsObj.DrawString(tochka6 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 581)
                e.Graphics.FillEllipse(brush2, 705, 517, 14, 14)
                graphicsObj.DrawString(tochka7 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 645, 510)
                e.Graphics.FillEllipse(brush2, 705, 467, 14, 14)
                graphicsObj.DrawString(tochka8 & Chr(176), drawFont2, System.Drawing.Brushes.SteelBlue, 725, 467)
                e.Graphics.FillEllipse(brush2, 705, 417, 14, 14)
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
            ' The pivot (712, 252) is the midpoint of the 197–307 path.
            myMatrix.RotateAt(windAngle, New PointF(712, 252))
            myPath.Transform(myMatrix)
            e.Graphics.DrawPath(windPen, myPath)
        End If
        ' graphicsObj came from CreateGraphics in this method, so it is disposed at the end of a
        ' paint that draws to the end.
        graphicsObj.ResetTransform()
        graphicsObj.Dispose()
        Exit Sub
PaintError:
        Me.Close()
        Form1.Show()
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
End Class
