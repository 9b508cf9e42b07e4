Module Module2

    'Путь к файлу настроек config.ini
    Public ConfigPath As String

    'Курс, приведенный к промежутку от 1 до 360 (360, а не 0)
    Public Function Ugol(ByVal angle As Integer) As Integer
        Ugol = angle Mod 360
        If Ugol <= 0 Then Ugol = Ugol + 360
    End Function

    'Округление значения до ближайшего кратного шагу stepSize
    Public Function nasRound(ByVal value As Double, ByVal stepSize As Double) As Double
        nasRound = Math.Round(value / stepSize) * stepSize
    End Function

    'Время в секундах в виде минуты:секунды (m:ss)
    Public Function SecMin(ByVal seconds As Integer) As String
        SecMin = seconds \ 60 & ":" & Format(Math.Abs(seconds Mod 60), "00")
    End Function
End Module
