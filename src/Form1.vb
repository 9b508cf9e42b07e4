''' <summary>
''' Shows today's sunrise, sunset and twilight times at start-up, then leads on to the panel. Load
''' passes the date, the current hour and four config.ini values to MainSun, which fills eight hour
''' and minute variables and two messages by reference. Hiding this form, rather than closing it,
''' keeps it alive, so Form2 can read its text boxes on load.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Shows today's sunrise, sunset and twilight at the aerodrome, whose place is read from
    ''' config.ini lines 42 to 45 the same way as the panel reads its settings.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim file() As String
        Dim mesg(1) As String
        Dim rise_h, rise_m, set_h, set_m, begin_h, begin_m, end_h, end_m As Integer
        ConfigPath = My.Computer.FileSystem.CurrentDirectory & "\config.ini"
        file = Split(My.Computer.FileSystem.ReadAllText(ConfigPath), vbNewLine)
        MainSun(Today.Year, Today.Month, Today.Day, Now.TimeOfDay.TotalHours, CInt(file(44)), CByte(file(45)),
                Val(file(43)), Val(file(42)), mesg, rise_h, rise_m, set_h, set_m, begin_h, begin_m, end_h, end_m)
        ' MainSun sets an hour to -1 when that time does not occur. Its message then fills both
        ' labels of the pair.
        If rise_h = -1 Then
            Label7.Text = mesg(0)
            Label9.Text = mesg(0)
        Else
            ' Format pads each part to two digits, so 8 and 5 show as 08:05.
            Label7.Text = Format(rise_h, "00") & ":" & Format(rise_m, "00")
            Label9.Text = Format(set_h, "00") & ":" & Format(set_m, "00")
        End If
        If begin_h = -1 Then
            Label11.Text = mesg(1)
            Label13.Text = mesg(1)
        Else
            Label11.Text = Format(begin_h, "00") & ":" & Format(begin_m, "00")
            Label13.Text = Format(end_h, "00") & ":" & Format(end_m, "00")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Hide()
        Form2.Show()
    End Sub
End Class
