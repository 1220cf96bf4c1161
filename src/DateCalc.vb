''' <summary>
''' Computes the span between two dates on a form whose From and To pickers are native controls
''' reached only through window handles, which are created at load inside two panels and read back
''' through getDTP_Time. Calc, the arrow buttons and Reset recompute the day count, whole weeks, and
''' each date's weekday, day of year and week of year. Writing The_Num.Text raises TextChanged,
''' which moves To to From plus the count, so edits to the count drive the end date and recomputed
''' counts land back on the same To. BothClick, flipped by the Include Both Dates box, makes the
''' count inclusive by one day, and InDateCalc gates TextChanged.
''' </summary>
Public Class DateCalc

    Public Shared Sub Main()
        ' Shared entry point that runs a new instance as the main form; Application.Run returns
        ' when that form closes.
        System.Windows.Forms.Application.Run(New DateCalc)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' True when both end dates count, so the day count is one more than the plain difference;
    ''' flipped only by Both_Dates_Click and read by Calc_Click, Reset_Click and
    ''' The_Num_TextChanged.
    ''' </summary>
    Public BothClick As Boolean
    ''' <summary>
    ''' TextChanged moves the end date only while this is True.
    ''' </summary>
    Public InDateCalc As Boolean
    ''' <summary>
    ''' Native handles returned by Load_DTPicker; zero means creation failed, and every date read or
    ''' write in this class goes through one of the two.
    ''' </summary>
    Private pStartDate_hWnd As IntPtr
    Private pEndDate_hWnd As IntPtr
    ''' <summary>
    ''' Found by caption in OnLoad and passed to Load_DTPicker for both pickers.
    ''' </summary>
    Private Form_hWnd As IntPtr

    ''' <summary>
    ''' Both arguments are NUL-terminated UTF-16 char arrays. A Nothing class name matches a window of
    ''' any class by caption alone.
    ''' </summary>
    Private Declare Function FindWindow Lib "Coredll" Alias "FindWindowW" (ByVal lpClassName() As Char, ByVal lpWindowName() As Char) As IntPtr

    Private Sub Reset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reset.Click

        ' Any failing step is skipped and the rest still run, so one bad read leaves only that
        ' field stale instead of raising.
        On Error Resume Next

        DTPicker_SetDate(pStartDate_hWnd, Now.ToShortDateString())
        DTPicker_SetDate(pEndDate_hWnd, Now.ToShortDateString())
        ' Weekday numbers Sunday as 1, and so must WeekdayName. True asks for the abbreviated name.
        Dayofweek_From.Text = WeekdayName(Weekday(getDTP_Time(pStartDate_hWnd)), True, FirstDayOfWeek.Sunday)
        Dayofweek_To.Text = WeekdayName(Weekday(getDTP_Time(pEndDate_hWnd)), True, FirstDayOfWeek.Sunday)
        Dayofyear_From.Text = DatePart("y", getDTP_Time(pStartDate_hWnd))
        Dayofyear_To.Text = DatePart("y", getDTP_Time(pEndDate_hWnd))
        Weekofyear_From.Text = DatePart("ww", getDTP_Time(pStartDate_hWnd))
        Weekofyear_To.Text = DatePart("ww", getDTP_Time(pEndDate_hWnd))
        ' Inclusive when both dates count, as in Calc, so the TextChanged handler keeps To on today.
        The_Num.Text = DateDiff("d", getDTP_Time(pStartDate_hWnd), DateAdd("d", IIf(BothClick, 1, 0), getDTP_Time(pEndDate_hWnd)))

        On Error GoTo 0

    End Sub

    Private Sub Date_From_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Date_From.Click

    End Sub

    Private Sub Date_To_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Date_To.Click

    End Sub

    Private Sub From_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles From_Left.Click

        On Error Resume Next

        DTPicker_SetDate(pStartDate_hWnd, DateAdd("d", -1, getDTP_Time(pStartDate_hWnd)))
        ' Calc_Click refreshes every derived field; its new count then passes through TextChanged,
        ' which sets To to From plus the count, the To already shown.
        Calc_Click(sender, e)

    End Sub

    Private Sub From_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles From_Right.Click

        On Error Resume Next

        DTPicker_SetDate(pStartDate_hWnd, DateAdd("d", 1, getDTP_Time(pStartDate_hWnd)))
        Calc_Click(sender, e)

    End Sub

    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        ' Each MsgBox blocks until dismissed, so the three help pages appear one after another.
        MsgBox("Simply change the ""From"" and/or ""To"" dates or " & Chr(13) & _
                       "change the number of days in the ""# Days"" field." & Chr(13) & _
            "If you change ""From"" or ""To"" dates, you must use the ""Calc"" button." & Chr(13) & _
             "The ""Include Both Dates"" button is obvious." & Chr(13) & _
                       "The ""Reset"" button, sets both dates back to today.", MsgBoxStyle.ApplicationModal, "Help")
        MsgBox("DoW is Day of Week," & Chr(13) & _
                       "DoY is Day of Year," & Chr(13) & _
                       "WoY is Week of Year," & Chr(13) & _
        "# Wks is number of weeks between dates," & Chr(13) & _
        " and # Days is number of days between dates.", MsgBoxStyle.ApplicationModal, "Help")
        MsgBox("Click drop-down on either ""From"" or ""To"" dates for a pop-up" & _
        " calendar to choose the date." & _
               Chr(13) & "Use arrow keys above and below ""From"" and ""To"" dates to" & _
        " increment and decrement dates by a single day." & Chr(13) & _
        "When using the pop-up calendar, tap once on the month or year to change them.", MsgBoxStyle.ApplicationModal, "Help")

    End Sub

    Private Sub Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quit.Click
        Me.Close()
    End Sub

    Private Sub To_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles To_Left.Click

        On Error Resume Next

        ' Steps To back one day, then recomputes as in From_Left_Click.
        DTPicker_SetDate(pEndDate_hWnd, DateAdd("d", -1, getDTP_Time(pEndDate_hWnd)))
        Calc_Click(sender, e)

    End Sub

    Private Sub To_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles To_Right.Click

        On Error Resume Next

        DTPicker_SetDate(pEndDate_hWnd, DateAdd("d", 1, getDTP_Time(pEndDate_hWnd)))
        Calc_Click(sender, e)

    End Sub

    Private Sub About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About.Click
        MsgBox("Date Calc version 1.2" & Chr(13) & Chr(13) & _
                       "IxneRex, Inc. © 2005" & Chr(13) & _
                       "All rights reserved" & Chr(13) & Chr(13) & _
                       "Email comments/suggestions to feedback@mail.example", _
                       MsgBoxStyle.ApplicationModal, "About")


    End Sub

    Private Sub Both_Dates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Both_Dates.Click

        On Error Resume Next

        If BothClick = False Then
            BothClick = True
        Else
            BothClick = False
        End If
        ' Reads the box's new state after the flag flip. Example: From Jan 1, To Jan 10 gives 9;
        ' checking makes it 10, and TextChanged, now inclusive, sets To to Jan 1 plus 10 minus 1,
        ' still Jan 10.
        If Both_Dates.Checked = True Then The_Num.Text = CDbl(The_Num.Text) + 1
        If Both_Dates.Checked = False Then The_Num.Text = CDbl(The_Num.Text) - 1
        ' Int floors, so 10 days give 1 week and -10 days give -2, not -1.
        The_Weeks.Text = Int(CDbl(The_Num.Text) / 7)

        On Error GoTo 0

    End Sub

    Private Sub Calc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Calc.Click

        On Error Resume Next

        ' The inclusive count adds one day to To before taking the difference: Jan 1 to Jan 10
        ' gives 10 instead of 9.
        If BothClick = True Then
            The_Num.Text = DateDiff("d", getDTP_Time(pStartDate_hWnd), DateAdd("d", 1, getDTP_Time(pEndDate_hWnd)))
        Else
            The_Num.Text = DateDiff("d", getDTP_Time(pStartDate_hWnd), getDTP_Time(pEndDate_hWnd))
        End If
        Dayofweek_From.Text = WeekdayName(Weekday(getDTP_Time(pStartDate_hWnd)), True, FirstDayOfWeek.Sunday)
        Dayofyear_From.Text = DatePart("y", getDTP_Time(pStartDate_hWnd))
        Weekofyear_From.Text = DatePart("ww", getDTP_Time(pStartDate_hWnd))
        Dayofweek_To.Text = WeekdayName(Weekday(getDTP_Time(pEndDate_hWnd)), True, FirstDayOfWeek.Sunday)
        Dayofyear_To.Text = DatePart("y", getDTP_Time(pEndDate_hWnd))
        Weekofyear_To.Text = DatePart("ww", getDTP_Time(pEndDate_hWnd))
        The_Weeks.Text = Int(CDbl(The_Num.Text) / 7)

        On Error GoTo 0

    End Sub

    Private Sub The_Num_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles The_Num.TextChanged

        Dim LenThe_Num As Integer = Len(The_Num.Text)

        ' A count too large for a date leaves the end date alone.
        On Error Resume Next

        ' Empty or non-numeric text changes nothing, and neither does any edit before OnLoad sets
        ' InDateCalc.
        If InDateCalc = True And LenThe_Num <> 0 And IsNumeric(The_Num.Text) Then

            If BothClick = False Then
                ' Exclusive: To is From plus the count. CInt rounds a fractional count, so 2.6
                ' moves To three days past From.
                DTPicker_SetDate(pEndDate_hWnd, _
                    DateAdd("d", CInt(The_Num.Text), getDTP_Time(pStartDate_hWnd)))

                Dayofweek_To.Text = WeekdayName(Weekday(getDTP_Time(pEndDate_hWnd)), True, FirstDayOfWeek.Sunday)
                Dayofyear_To.Text = DatePart("y", getDTP_Time(pEndDate_hWnd))
                Weekofyear_To.Text = DatePart("ww", getDTP_Time(pEndDate_hWnd))

                The_Weeks.Text = Int(CDbl(The_Num.Text) / 7)
            Else
                ' Inclusive: a count of 1 means From and To are the same day, hence the minus one.
                DTPicker_SetDate(pEndDate_hWnd, _
                    DateAdd("d", CInt(The_Num.Text) - 1, getDTP_Time(pStartDate_hWnd)))

                Dayofweek_To.Text = WeekdayName(Weekday(getDTP_Time(pEndDate_hWnd)), True, FirstDayOfWeek.Sunday)
                Dayofyear_To.Text = DatePart("y", getDTP_Time(pEndDate_hWnd))
                Weekofyear_To.Text = DatePart("ww", getDTP_Time(pEndDate_hWnd))

                The_Weeks.Text = Int(CDbl(The_Num.Text) / 7)
            End If
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' Each panel's text and size are passed with the form handle to Load_DTPicker to create
        ' that panel's picker.
        pnlFrom.Text = "pnlFrom"
        pnlTo.Text = "pnlTo"

        InDateCalc = False
        BothClick = False

        ' Set before any count is written, so the count assigned at the end of load also passes
        ' through TextChanged.
        InDateCalc = True
        ' The caption must be set before FindWindow, which locates this form by that caption plus
        ' a trailing NUL.
        Me.Text = "DateCalc"
        Form_hWnd = FindWindow(Nothing, (Me.Text & vbNullChar).ToCharArray())

        pStartDate_hWnd = Load_DTPicker(Form_hWnd, pnlFrom.Text, pnlFrom.Size.Width, _
                                                pnlFrom.Size.Height)
        ' A zero handle is reported in a message box, and loading continues either way.
        If System.IntPtr.Zero.Equals(pStartDate_hWnd) Then
            MessageBox.Show("DateTimePicker control couldn't be created")
        Else
            SetDTP_Format(pStartDate_hWnd, "MM/dd/yyyy")
            DTPicker_SetDate(pStartDate_hWnd, Now.ToShortDateString())
        End If

        pEndDate_hWnd = Load_DTPicker(Form_hWnd, pnlTo.Text, pnlTo.Size.Width, _
                                              pnlTo.Size.Height)
        If System.IntPtr.Zero.Equals(pEndDate_hWnd) Then
            MessageBox.Show("End DateTime Picker control couldn't be created")
        Else
            SetDTP_Format(pEndDate_hWnd, "MM/dd/yyyy")
            DTPicker_SetDate(pEndDate_hWnd, Now.ToShortDateString())
        End If

        Dayofweek_From.Text = WeekdayName(Weekday(getDTP_Time(pStartDate_hWnd)), True, FirstDayOfWeek.Sunday)
        Dayofweek_To.Text = WeekdayName(Weekday(getDTP_Time(pEndDate_hWnd)), True, FirstDayOfWeek.Sunday)
        Dayofyear_From.Text = DatePart("y", getDTP_Time(pStartDate_hWnd))
        Dayofyear_To.Text = DatePart("y", getDTP_Time(pEndDate_hWnd))
        Weekofyear_From.Text = DatePart("ww", getDTP_Time(pStartDate_hWnd))
        Weekofyear_To.Text = DatePart("ww", getDTP_Time(pEndDate_hWnd))
        ' Both pickers start on today and BothClick is False, so the first count is 0 and the
        ' first week count is 0.
        The_Num.Text = DateDiff("d", getDTP_Time(pStartDate_hWnd), getDTP_Time(pEndDate_hWnd))
        The_Weeks.Text = Int(CDbl(The_Num.Text) / 7)

    End Sub

End Class
