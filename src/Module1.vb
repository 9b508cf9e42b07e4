Module Module1

    'Пи 
    Const Pi As Double = 3.141592653
    'Сумеречный зенитных расстояний
    Const SumH As Integer = -6

    Public Sub MainSun(ByRef Year As Integer, ByRef Mon As Integer, ByRef Day As Integer,
                       ByRef TimeM As Double, ByRef Watch As Integer, ByRef DecretTime As Byte,
                       ByRef Longitude As Double, ByRef Latitude As Double, ByRef mesg() As String,
                       ByRef TimeRise_h As Integer, ByRef TimeRise_m As Integer, ByRef TimeSet_h As Integer, ByRef TimeSet_m As Integer,
                       ByRef BeginSum_h As Integer, ByRef BeginSum_m As Integer, ByRef EndSum_h As Integer, ByRef EndSum_m As Integer)
        'Время восхода Солнца и начала сумерек 
        Dim TimeRise, TimeSet, dTime, EndSum, BeginSum, UT, MD As Double
        'Прямые восхождения и склонения Солнца 
        'Вектор положения Солнца на 0 и 24 часа 
        Dim Ra(1), Dec(1) As Double
        Dim STime As Double ' Звездное время на восхождение
        Dim sun0(2), sun1(2) As Double  'Координаты Солнца м абс

        UT = UniversalTime_MD(TimeM, Watch, DecretTime, Year, Mon, Day, dTime) 'Универсальное время 
        'Модифицированная юлианская дата
        MD = Int(UT)
        ' Звездное время T0 - на восход 
        STime = SideralTime_Grinvich(MD) + Longitude
        SunPoz(MD, sun0)   'Вычисление положения Солнца 
        Angles_from_Vector(sun0, Ra(0), Dec(0)) 'Расчет  координат Солнца

        ' Seconds are written here and then dropped; only hours and minutes are returned.
        Dim m As Single
        SunPoz(MD + 1, sun1)   'Вычисление положения Солнца 
        Angles_from_Vector(sun1, Ra(1), Dec(1)) 'Расчет  координат Солнца

        SunRise(Latitude, Ra, Dec, STime, dTime, mesg, TimeRise, TimeSet, BeginSum, EndSum)

        If (TimeRise <> -1) Then
            Hour_hm(TimeRise, TimeRise_h, TimeRise_m, m)
            Hour_hm(TimeSet, TimeSet_h, TimeSet_m, m)
        Else
            ' Only the hour is marked -1. Callers test TimeRise_h before reading the sunrise and
            ' sunset fields.
            TimeRise_h = -1
        End If

        If (BeginSum <> -1) Then
            Hour_hm(BeginSum, BeginSum_h, BeginSum_m, m)
            Hour_hm(EndSum, EndSum_h, EndSum_m, m)
        Else
            ' Callers test BeginSum_h for -1 before reading the twilight fields.
            BeginSum_h = -1
        End If

    End Sub

    'Разложение часового угла T      на часы minut секунды sec 
    Private Sub Hour_hm(ByRef TT As Double, ByRef hour As Integer, ByRef min As Integer, ByRef sec As Single)
        Dim min1 As Double

        ' Int floors. For example, 6.7525 gives 6 h, 45 min and 9 s.
        hour = Int(TT)
        min1 = (TT - hour) * 60.0
        min = Int(min1)
        sec = (min1 - min) * 60.0
    End Sub

    'Вычисляем универальное время UT при известном местном времени Ti
    ' часовом поясе Whatch, изменение декретного времени DecretTime,
    ' а также дату на мормент измерения времени
    'TimeM - время в м.д.
    'Watch - поправка часового пояса
    'DecretTime - поправка декретного времени
    'Year,Mon,Day - дата

    Private Function UniversalTime_MD(ByRef TimeM As Double, ByRef Watch As Integer, ByRef DecretTime As Byte,
                                                ByRef Year As Integer, ByRef Mon As Integer, ByRef Day As Integer,
                                                ByRef dTime As Double) As Double
        Dim DayL, DayZ As Integer
        Dim MD, UT, MDL, MDZ, TT As Double

        'Дата в модифицированных юлианских днях на начало суток по UT
        MD = MJdata(Year, Mon, Day, 0.0)
        'Сдвиг декретного времени по сравнению с мировым    
        dTime = -Watch - DecretTime
        'Универсальное время на начало суток
        UT = MD + (TimeM + dTime) / 24
        'Корректировка летнего даения
        CorrectionDay(Year, DayL, DayZ)
        '3-час
        TT = 2 + dTime
        ' The summer window opens at 02:00 local on DayL of March. TT is not wrapped, so a UT
        ' hour before 0 falls on the previous day.
        MDL = MJdata(Year, 3, DayL, 0.0) + TT / 24
        '3-час
        TT = 3 + dTime
        ' The summer window closes at 03:00 local on DayZ of October.
        MDZ = MJdata(Year, 10, DayZ, 0.0) + TT / 24
        ' Inside the summer window UT is one hour earlier for the same clock time, so dTime drops
        ' by one more hour.
        If (UT > MDL) And (UT < MDZ) Then _
            dTime = dTime - 1
        UniversalTime_MD = MD + (TimeM + dTime) / 24
    End Function

    'Приведени времени TT к промежутку от 0 до 24 часов 
    Private Function Time24(ByRef TT As Double) As Double
        ' One step of wrapping only, so the input must lie in [-24, 48).
        Time24 = TT
        If (Time24 >= 24) Then Time24 = Time24 - 24
        If (Time24 < 0) Then Time24 = Time24 + 24
    End Function

    'Вычисление даты последнего выходного перед переходом на летнее и зимнее время 
    'Входные параметры год Year 
    'Выходные параметры даты последних выходных перед переходом на зимнее время DayL 
    'и перед переходом на летное время DayZ 
    Private Sub CorrectionDay(ByRef Year As Integer, ByRef DayL As Integer, ByRef DayZ As Integer)
        Dim DD As Integer
        Dim JD_1, JD_Last, Last As Double

        JD_1 = MJdata(2009, 1, 5, 0.0)      'Дата от оторой ведется отсчет дней
        'Дата последнего объявленного выходного летнего даения     
        JD_Last = MJdata(Year, 3, 31, 0.0)
        Last = Math.Abs(JD_Last - JD_1 + 1) 'Количество дней между этими датами
        'Номер дня в неделе 
        DD = Int((Last / 7 - Int(Last / 7)) * 7 + 0.5)
        If (JD_Last - JD_1 < 0) Then
            DD = (7 - DD) Mod 7
        End If

        DayL = 31 - DD
        '...............................зимнего ....................

        'Дата последнего объявленного выходного зимнего даения     
        JD_Last = MJdata(Year, 10, 31, 0.0)
        Last = Math.Abs(JD_Last - JD_1 + 1) 'Количество дней между этими датами
        'Номер дня в неделе 
        DD = Int((Last / 7 - Int(Last / 7)) * 7 + 0.5)
        If (JD_Last - JD_1 < 0) Then
            DD = (7 - DD) Mod 7
        End If

        DayZ = 31 - DD
    End Sub

    'Вычисление времени и координат через 24 часа на восходе и заходе Солнца начале и конце сумерек при известном времени
    'на 0 часов по UT  
    'Входные параметры 
    'Долгота Latitude сумеречный угол SumH 
    'вектора Солнца на 0 и 24 часа по UT - RaSun прямые восхождения и DecSun - склонения 
    'звездное время на 0 часов по UT SideralTime локальное время dTime 
    'Выходные параметры 
    'Время восхода TimeRise и захода TimeSet Солнца, начала сумерек BeginSum 
    'и конца сумерек EndSum по UT 
    Private Sub SunRise(ByRef Latitude As Double, ByRef RaSun() As Double,
                        ByRef DecSun() As Double, ByRef SideralTime As Double, ByRef dTime As Double,
                        ByRef mesg() As String, ByRef TimeRise As Double,
                        ByRef TimeSet As Double, ByRef BeginSum As Double,
                        ByRef EndSum As Double)
        Dim h0Prev, RaS, DecS, Dec24, SunDeg, SunDeg24, Incline, Shift, h0, h0Refr As Double
        Dim Latitude_rad, Dec_rad, SideralCoeff As Double
        Dim Number, NumberHour As Integer
        Dim Refraction As Double = 0.85

        'Перевод широты в радианы 
        Latitude_rad = Deg_Rad(Latitude)
        ' Перевод склорнения Солнца на 0 часов в радианы 
        Dec_rad = Deg_Rad(DecSun(0))
        'Величины звездной секунды на среднюю солнечную для вычисления часового угла Солнца 
        SideralCoeff = 1.002738
        ' The Sun never sets here. For example, at latitude 70 this needs a declination of at
        ' least 19.15. The -1 values also turn off the rise, set and twilight-start branches in
        ' the loop.
        If (DecSun(0) >= (90 - Latitude - Refraction)) Then
            mesg(0) = "Полярный день."
            mesg(1) = " "
            TimeRise = -1 ' Нет восхода
            BeginSum = -1 ' Нет сумерек
            Exit Sub
        End If

        If (DecSun(0) <= (-90 + Latitude - Refraction)) Then
            mesg(0) = "Полярная ночь."
            TimeRise = -1 ' Нет восхода
            If (DecSun(0) <= (-90 + Latitude + SumH)) Then BeginSum = -1 ' Нет сумерек
        End If

        ' Twilight lasts all night when the lowest altitude stays above -6 degrees. For example,
        ' at latitude 60 this needs a declination of at least 23.15.
        If (DecSun(0) >= (90 - Latitude - Refraction + SumH)) Then
            mesg(1) = "Белая ночь"
            BeginSum = -1 ' Нет сумерек
            EndSum = -1 ' Нет сумерек
        End If

        'Приращение прямого восхождения за 1 час
        Shift = (RaSun(1) - RaSun(0)) / 24 ' Изменение прямого восхождения за 1 час
        Dec24 = (DecSun(1) - DecSun(0)) / 24 ' Изменение склонения за 1 час
        'Часовой угол Солнца на 0 часов по UT 
        SunDeg = SideralTime - RaSun(0)
        'Вычесление зенитного расстояния 
        Incline = Math.Sin(Latitude_rad) * Math.Sin(Dec_rad) + Math.Cos(Latitude_rad) * Math.Cos(Dec_rad) * Math.Cos(Deg_Rad(SunDeg))
        h0 = 90.0 - Rad_Deg(Math.Acos(Incline))
        'Множество значений зенитных расстояний ч = 0 до Hour = 23 включая промежуточные часы
        NumberHour = 4 'Количество частей
        ' Number runs from 0 to 96 in quarter-hour steps, covering 0 h to 24 h UT inclusive.
        For Number = 0 To (23 * NumberHour + NumberHour)
            ' h0Prev keeps the previous sample's altitude, so a crossing is found between
            ' neighbouring samples. At Number = 0 it takes the altitude computed before the loop.
            h0Prev = h0
            'Вычисление промежуточных времени, склонения и прямого восхождения 
            RaS = RaSun(0) + Number / NumberHour * Shift
            DecS = DecSun(0) + Number / NumberHour * Dec24
            'Часовой угол Солнца на N/Numbers часа по UT 
            SunDeg24 = SideralTime + Number / NumberHour * 15 * SideralCoeff
            SunDeg = SunDeg24 - RaS
            'Вычесление зенитного расстояния 
            Incline = Math.Sin(Latitude_rad) * Math.Sin(Deg_Rad(DecS)) + Math.Cos(Latitude_rad) * Math.Cos(Deg_Rad(DecS)) * Math.Cos(Deg_Rad(SunDeg))
            h0 = 90 - Rad_Deg(Math.Acos(Incline))
            'Поиск переходов нулевого значения зенитного расстояния 
            h0Refr = h0 + Refraction
            'Восход
            If (TimeRise <> -1) And (h0Prev < 0) And (h0 > 0) Then
                ' This interpolates linearly inside the 15-minute step to where altitude equals
                ' -0.85 degrees. For example, with h0Prev = -2, h0 = 1 and Number = 24, the result
                ' is 6 - 1.85/3/4 ≈ 5.846 h, still before the dTime shift.
                TimeRise = Number / NumberHour - h0Refr / (h0 - h0Prev) / NumberHour
            End If
            'Заход
            If (TimeRise <> -1) And (h0Prev > 0) And (h0 < 0) Then
                TimeSet = Number / NumberHour - h0Refr / (h0 - h0Prev) / NumberHour
            End If
            'Начало сумерек
            If (BeginSum <> -1) And (h0Prev <= SumH) And (h0 >= SumH) Then
                ' (SumH - h0)/(h0 - h0Prev) is zero or negative, so the crossing falls inside the
                ' current step. Only the last crossing found in the loop is kept.
                BeginSum = Number / NumberHour _
                           + (SumH - h0) / (h0 - h0Prev) / NumberHour
            End If
            'Конец сумерек
            If (EndSum <> -1) And (h0Prev >= SumH) And (h0 <= SumH) Then
                EndSum = Number / NumberHour _
                         + (SumH - h0) / (h0 - h0Prev) / NumberHour
            End If
        Next
        ' Subtracting dTime turns UT hours into local clock hours. For example, with dTime = -3,
        ' 5.846 becomes 8.846.
        If (TimeRise <> -1) Then TimeRise = Time24(TimeRise - dTime)
        If (TimeSet <> -1) Then TimeSet = Time24(TimeSet - dTime)
        If (BeginSum <> -1) Then BeginSum = Time24(BeginSum - dTime)
        If (EndSum <> -1) Then EndSum = Time24(EndSum - dTime)
    End Sub
    'Вычисление прямых восхождений и скловнений  Солнца в градусах 
    'по координатам вектора Солнца в экваториальной системе координат 
    'Выходные параметры ra и dec - прямые восхождения и склонения Солнца в градусах 
    Private Sub Angles_from_Vector(ByRef R() As Double, ByRef ra As Double, ByRef dec As Double)
        ra = Rad_Deg(Math.Atan2(R(1), R(0)))
        dec = Rad_Deg(Math.Atan2(R(2), Math.Sqrt(R(0) ^ 2 + R(1) ^ 2)))
        ' Atan2 returns values in (-180, 180]. This shifts ra into [0, 360).
        If (ra < 0) Then ra = ra + 360
    End Sub

    'Вычисление звездного времени на 0 часов Grinvich по UT 
    'в Модифицированных юлианских днях на 0 часов 
    Private Function SideralTime_Grinvich(ByRef MD As Double) As Double
        Dim TT, SunCoff, UT, Lenght, JD As Double
        Dim MD1 As Double

        MD1 = Int(MD)
        TT = (MD1 - 51544.5) / 36525
        ' Звездное время в секундах на 0 часов по UT 
        SunCoff = 24110.54841 + 8640184.812 * TT + 0.093104 * TT ^ 2 - 0.0000062 * TT ^ 3
        UT = (MD - MD1) * 86400 ' Секунды по UT 
        ' Solar seconds become sidereal seconds by the ratio 366.2422/365.2422 ≈ 1.0027379.
        Lenght = UT * 366.2422 / 365.2422 ' Увеличение длины до к-ва зведных секунд после Grinvich
        ' (24*60*60+(356*24*60+9*60+9.54)/(365*24*60+6*60+9.54))
        JD = SunCoff + Lenght ' к-во звездных секунд на 0 часов по UT 
        JD = JD / 3600 * 15 ' Переведено в часовую систему с соответствующим переводом
        ' секунд в часы и часов в углы. Часовой угол Гринвичского меридиана
        Do While (JD >= 360) ' Дельнейший перевод часового угла в радианы.
            JD = JD - 360
        Loop
        SideralTime_Grinvich = JD
    End Function

    'Вычисление Модифицированной юлианской даты на время TimeM 
    'при известных параметрах даты Year, Mon, Day 
    Private Function MJdata(ByRef Year As Integer, ByRef Mon As Integer, ByRef Day As Integer, ByRef UT As Double) As Double
        Dim A, M, JD As Double
        Dim AD01 As Long
        ' Приведение к единому виду года, месяца и дня-- дата аргументации
        A = Year
        M = Mon
        ' YYYYMMDD packed as one number so the date can be compared with 15821004 to pick the
        ' calendar rule.
        JD = 10000 * A + 100 * M + Day
        ' Вычисление М.Ю.Д. на начало суток - AD01
        If (M <= 2) Then
            M = M + 12
            A = A - 1
        End If
        ' Проверка на использование старого или нового стиля
        If (JD > 15821004#) Then _
            AD01 = A \ 400 - A \ 100 + A \ 4 Else AD01 = -2 + (A + 4716) \ 4 - 1179
        ' Окончательнын подсчет
        JD = 365 * A - 679004
        ' For 2000-01-01 this gives 50631 + 484 + 428 + 1 = 51544.
        MJdata = JD + AD01 + (306001 * (M + 1)) \ 10000 + Day + UT / 24
    End Function

    ' Вычисление положения солнца в геоцентрической экваториальной системе 
    'в общеземных координатах  MD - модифициров юлианская дата. 
    'Выходной параметр solncekoor - вектор координат Солнца в абсолютных единицах 
    Private Sub SunPoz(ByRef MD As Double, ByRef sun() As Double)
        'Время T для эпохи 2000 в столетиях для получения логарифмической эфемериды 
        'Время H - часы 
        'R - средняя долгота Солнца 
        'W - средняя аномалия Солнца - смещение его отнгосительно перигелия 
        'L - истинная геоцентрическая эклиптическая долгота Солона 
        Dim H, T, R, W, L As Double
        Dim Xeclp(1) As Double
        Dim E, Eeclp As Double
        Dim T1, R1 As Double

        ' MD passed from MainSun is whole, so H is zero there.
        T = (Int(MD) - 51544.5) / 36525    ' дата на 0 часов по UT относительно 2000 года в столетиях
        H = (MD - Int(MD)) * 24 ' Дробная часть MJD в часах 
        W = 357.528 + 35999.05 * T + 0.04107 * H 'Средняя аномалия 
        T1 = Mod360(W) 'Приведение к значениям меньше 360
        R = 280.46 + 36000.772 * T + 0.04107 * H 'Средняя долгота 
        L = R + (1.915 - 0.0048 * T) * Math.Sin(Deg_Rad(T1)) + 0.02 * Math.Sin(2 * Deg_Rad(T1))

        'Истинная геоцентрическая длина Солнца 
        R1 = Mod360(L) 'Приведение к значениям меньше 360
        Xeclp(0) = Math.Cos(Deg_Rad(R1))
        Xeclp(1) = Math.Sin(Deg_Rad(R1))

        E = 23.439281   'Наклон эллиптики на 2000
        'Переход от декартовых геоцентрических координат 
        'в гринвических к общеземной абсолютной системной системе 
        Eeclp = Deg_Rad(E)
        ' This rotates about the x axis by the obliquity. The ecliptic latitude is taken as zero,
        ' so the vector has unit length.
        sun(0) = Xeclp(0)
        sun(1) = Xeclp(1) * Math.Cos(Eeclp)
        sun(2) = Xeclp(1) * Math.Sin(Eeclp)
    End Sub

    'Приведение величины x к промежутку от 0 до 360 
    Private Function Mod360(ByRef X As Double) As Double
        Mod360 = X
        Do While (Mod360 < 0)
            Mod360 = Mod360 + (360)
        Loop

        Do While (Mod360 >= 360)
            Mod360 = Mod360 - (360)
        Loop
    End Function
    ' Перведение угла X величины из градусах в радианах
    Private Function Deg_Rad(ByRef X As Double) As Double
        Deg_Rad = X * Pi / 180.0
    End Function

    ' Перведение угла X величины из радиан в градусы
    Private Function Rad_Deg(ByRef X As Double) As Double
        Rad_Deg = X * 180.0 / Pi
    End Function
End Module
