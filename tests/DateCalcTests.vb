''' <summary>
''' What a user does with Date Calc, through the form as the program builds it: shown, so that OnLoad
''' makes the pickers with the stand-in in stubs/; then the rules that those uses rest on.
''' </summary>
Public Class DateCalcTests

    ''' <summary>Clicks a control as a user does: a check box toggles Checked, then raises Click.</summary>
    Private Class User
        Inherits Control
        ''' <summary>
        ''' User inherits Control only to reach the protected InvokeOnClick, which runs the target's
        ''' own OnClick; CheckBox has no PerformClick, so this is how the tests press Both_Dates.
        ''' </summary>
        Public Sub ClickOn(ByVal Target As Control)
            InvokeOnClick(Target, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' Each test gets a freshly shown form; Show runs inside Answered so that any box OnLoad opens
    ''' is closed and collected instead of blocking the test.
    ''' </summary>
    Private Shared Function Started() As DateCalc
        Dim Form As New DateCalc
        ' OnLoad reports a picker that couldn't be created in a message box.
        Assert.Empty(Answered(AddressOf Form.Show))
        Return Form
    End Function

    ''' <summary>
    ''' Relies on Load_DTPicker having added the picker as the panel's first child control.
    ''' </summary>
    Private Shared Function Picker(ByVal Panel As Panel) As DateTimePicker
        Return CType(Panel.Controls(0), DateTimePicker)
    End Function

    ''' <summary>
    ''' Only the pickers' values change here; PickDate_IsHeldUntilCalc shows the counts and labels
    ''' are not recomputed until a button is pressed.
    ''' </summary>
    Private Shared Sub SetDates(ByVal Form As DateCalc, ByVal FromDate As Date, ByVal ToDate As Date)
        Picker(Form.pnlFrom).Value = FromDate
        Picker(Form.pnlTo).Value = ToDate
    End Sub

    ''' <summary>Runs Action, closing each message box that it opens; returns their texts in order.</summary>
    Private Shared Function Answered(ByVal Action As Action) As List(Of String)
        Dim Texts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it still fires while a modal box runs
        ' its own message loop and blocks Action.
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick,
            Sub()
                For Each Box As Form In Application.OpenForms
                    ' Forms without a private msgbox_text field are skipped, so the DateCalc form
                    ' itself is never closed here.
                    Dim Message = Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If Message IsNot Nothing AndAlso Box.Visible Then
                        Texts.Add(Message.GetValue(Box))
                        Box.Close()
                        ' Closing a form changes OpenForms mid-enumeration, so one box is closed
                        ' per tick; a following box is caught on a later tick, which keeps Texts
                        ' in the order the boxes opened.
                        Exit For
                    End If
                Next
            End Sub
        Closer.Start()
        Action()
        ' Disposing stops the timer, so it cannot close boxes that a later test opens.
        Closer.Dispose()
        Return Texts
    End Function

    Private Shared Sub AssertToday(ByVal Form As DateCalc)
        ' FirstDay rule with Sunday start: week 1 is the week holding January 1, and each week
        ' starts on Sunday; for 2026, Jan 1 (Thursday) is week 1, Jan 4–10 is week 2 and Jan 11–17
        ' is week 3.
        Dim WeekOfYear = Globalization.CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(
            Today, Globalization.CalendarWeekRule.FirstDay, DayOfWeek.Sunday)
        For Each Shown In {Form.Dayofweek_From, Form.Dayofweek_To}
            ' "ddd" formats with the current culture's abbreviated day name, the same call the
            ' labels are compared against.
            Assert.Equal(Today.ToString("ddd"), Shown.Text)
        Next
        For Each Shown In {Form.Dayofyear_From, Form.Dayofyear_To}
            Assert.Equal(Today.DayOfYear.ToString(), Shown.Text)
        Next
        For Each Shown In {Form.Weekofyear_From, Form.Weekofyear_To}
            Assert.Equal(WeekOfYear.ToString(), Shown.Text)
        Next
        Assert.Equal(Today, Picker(Form.pnlFrom).Value.Date)
        Assert.Equal(Today, Picker(Form.pnlTo).Value.Date)
        ' Right after start both pickers hold today, so the day count is zero.
        Assert.Equal("0", Form.The_Num.Text)
    End Sub

    <Fact>
    Public Sub Start_ShowsTodayInBothPickers()
        Using Form = Started()
            Assert.Equal("DateCalc", Form.Text)
            Assert.Equal("MM/dd/yyyy", Picker(Form.pnlFrom).CustomFormat)
            Assert.Equal("MM/dd/yyyy", Picker(Form.pnlTo).CustomFormat)
            AssertToday(Form)
            Assert.Equal("0", Form.The_Weeks.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PickDate_IsHeldUntilCalc()
        Using Form = Started()
            Dim DayOfYear = Form.Dayofyear_From.Text
            ' Unlike the arrow buttons, setting Value directly does not trigger a recount.
            SetDates(Form, #1/1/2026#, #1/15/2026#)
            Assert.Equal(#1/1/2026#, Picker(Form.pnlFrom).Value)
            Assert.Equal(#1/15/2026#, Picker(Form.pnlTo).Value)
            Assert.Equal("0", Form.The_Num.Text)
            Assert.Equal(DayOfYear, Form.Dayofyear_From.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Calc_CountsDaysWeeksAndDescribesBothDates()
        ' A locale whose week starts on Monday names the same weekdays.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The thread culture is process state shared with later tests, hence the restore in
        ' Finally; en-GB still abbreviates Thursday as "Thu".
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        Try
            Using Form = Started()
                SetDates(Form, #1/1/2026#, #1/15/2026#)
                Form.Calc.PerformClick()
                ' Jan 1 to Jan 15 is 14 days, and 14 / 7 gives 2 weeks.
                Assert.Equal("14", Form.The_Num.Text)
                Assert.Equal("2", Form.The_Weeks.Text)
                Assert.Equal({"Thu", "1", "1", "Thu", "15", "3"},
                             {Form.Dayofweek_From.Text, Form.Dayofyear_From.Text, Form.Weekofyear_From.Text,
                              Form.Dayofweek_To.Text, Form.Dayofyear_To.Text, Form.Weekofyear_To.Text})
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub FromArrows_MoveFromByADayAndCalc()
        Using Form = Started()
            SetDates(Form, #1/10/2026#, #1/20/2026#)
            ' From moves back to Jan 9 and the count is redone at once: Jan 9 to Jan 20 is 11
            ' days.
            Form.From_Left.PerformClick()
            Assert.Equal(#1/9/2026#, Picker(Form.pnlFrom).Value)
            Assert.Equal("11", Form.The_Num.Text)
            Form.From_Right.PerformClick()
            Assert.Equal(#1/10/2026#, Picker(Form.pnlFrom).Value)
            Assert.Equal("10", Form.The_Num.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ToArrows_MoveToByADayAndCalc()
        Using Form = Started()
            SetDates(Form, #1/10/2026#, #1/20/2026#)
            ' To moves back to Jan 19: Jan 10 to Jan 19 is 9 days.
            Form.To_Left.PerformClick()
            Assert.Equal(#1/19/2026#, Picker(Form.pnlTo).Value)
            Assert.Equal("9", Form.The_Num.Text)
            Form.To_Right.PerformClick()
            Assert.Equal(#1/20/2026#, Picker(Form.pnlTo).Value)
            Assert.Equal("10", Form.The_Num.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BothDates_TickingAddsTheEndDayAndUntickingTakesItAway()
        Using Form = Started()
            SetDates(Form, #1/1/2026#, #1/14/2026#)
            Form.Calc.PerformClick()
            Dim Clicker As New User
            ' Ticking counts both end days: Jan 1 to Jan 14 is 13 days, plus 1 gives 14, i.e. 2
            ' weeks; unticking gives 13 and floor(13 / 7) = 1. The pickers themselves never move.
            Clicker.ClickOn(Form.Both_Dates)
            Assert.Equal({"14", "2"}, {Form.The_Num.Text, Form.The_Weeks.Text})
            Assert.Equal(#1/14/2026#, Picker(Form.pnlTo).Value)
            Clicker.ClickOn(Form.Both_Dates)
            Assert.Equal({"13", "1"}, {Form.The_Num.Text, Form.The_Weeks.Text})
            Assert.Equal(#1/14/2026#, Picker(Form.pnlTo).Value)
            Assert.Equal(#1/1/2026#, Picker(Form.pnlFrom).Value)
        End Using
    End Sub

    <Fact>
    Public Sub Days_MovesToFromFrom()
        Using Form = Started()
            SetDates(Form, #1/1/2026#, #1/1/2026#)
            ' Typing a count moves To to From plus that many days: Jan 1 + 10 = Jan 11, a Sunday,
            ' day 11, week 3, and floor(10 / 7) = 1 week.
            Form.The_Num.Text = "10"
            Assert.Equal(#1/11/2026#, Picker(Form.pnlTo).Value)
            Assert.Equal({"Sun", "11", "3", "1"},
                         {Form.Dayofweek_To.Text, Form.Dayofyear_To.Text, Form.Weekofyear_To.Text, Form.The_Weeks.Text})
            ' A count too large for a date leaves To alone.
            Form.The_Num.Text = "99999999999"
            Assert.Equal(#1/11/2026#, Picker(Form.pnlTo).Value)
        End Using
    End Sub

    <Fact>
    Public Sub Reset_SetsBothDatesBackToToday()
        Using Form = Started()
            SetDates(Form, #1/1/2026#, #1/15/2026#)
            Form.Calc.PerformClick()
            Form.Reset.PerformClick()
            AssertToday(Form)
            ' With both dates included, To stays on today too.
            Dim Clicker As New User
            ' Both_Dates stays ticked from here on, so the count after Reset includes both ends of
            ' a same-day span.
            Clicker.ClickOn(Form.Both_Dates)
            SetDates(Form, #1/1/2026#, #1/15/2026#)
            Form.Reset.PerformClick()
            Assert.Equal(Today, Picker(Form.pnlTo).Value.Date)
            ' Today to today is 0 days, plus 1 for both ends.
            Assert.Equal("1", Form.The_Num.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Help_ShowsThreeMessages()
        Using Form = Started()
            ' Help opens its three boxes one after another; each is closed by the timer before the
            ' next appears.
            Dim Texts = Answered(AddressOf Form.Help.PerformClick)
            Assert.Equal(3, Texts.Count)
            Assert.Contains("""Reset"" button", Texts(0))
            Assert.Contains("DoW is Day of Week", Texts(1))
            Assert.Contains("pop-up calendar", Texts(2))
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsVersionAndCopyright()
        Using Form = Started()
            Dim Texts = Answered(AddressOf Form.About.PerformClick)
            Assert.Equal(1, Texts.Count)
            Assert.Contains("version 1.2", Texts(0))
            Assert.Contains("© 2005", Texts(0))
        End Using
    End Sub

    <Fact>
    Public Sub Quit_ClosesTheWindowAndEndsTheProgram()
        Dim Running As DateCalc = Nothing
        Dim Ticks = 0
        ' DateCalc.Main runs the program's message loop on this thread, so only a timer can act
        ' while it runs.
        Dim Quitter As New Timer With {.Interval = 100}
        ' The first tick presses Quit; a second one comes only when the program is still running.
        AddHandler Quitter.Tick,
            Sub()
                Ticks += 1
                If Ticks = 1 Then
                    ' Single also checks that exactly one DateCalc window is open.
                    Running = Application.OpenForms.OfType(Of DateCalc)().Single()
                    Running.Quit.PerformClick()
                Else
                    ' This ends the loop so a Quit that fails to close the program cannot hang the
                    ' test; Ticks then reads 2 and the assertion below fails.
                    Application.ExitThread()
                End If
            End Sub
        Quitter.Start()
        DateCalc.Main()
        Quitter.Dispose()
        ' One tick means Main returned right after Quit, before the timer could fire again.
        Assert.Equal(1, Ticks)
        Assert.True(Running.IsDisposed)
    End Sub

    <Fact>
    Public Sub Calc_CountsBothDatesAndFloorsWeeks()
        Using Form = Started()
            Dim Clicker As New User
            Clicker.ClickOn(Form.Both_Dates)
            ' With both ends counted, Jan 1 to Jan 3 is 2 + 1 = 3 days.
            SetDates(Form, #1/1/2026#, #1/3/2026#)
            Form.Calc.PerformClick()
            Assert.Equal("3", Form.The_Num.Text)
            Clicker.ClickOn(Form.Both_Dates)
            ' Unticked again, Jan 1 to Dec 31 2025 is -1 day; -1 / 7 is about -0.14, and flooring
            ' it gives -1 week, not 0.
            Picker(Form.pnlTo).Value = #12/31/2025#
            Form.Calc.PerformClick()
            Assert.Equal({"-1", "-1"}, {Form.The_Num.Text, Form.The_Weeks.Text})
        End Using
    End Sub

    <Fact>
    Public Sub Days_CountsBothDatesAndIgnoresNonNumericText()
        Using Form = Started()
            Dim Clicker As New User
            Clicker.ClickOn(Form.Both_Dates)
            SetDates(Form, #1/1/2026#, #1/1/2026#)
            Form.The_Num.Text = "3"
            ' With both dates ticked, a count of 3 ends on From + 2 days, Jan 3, since From itself
            ' is counted.
            Assert.Equal(#1/3/2026#, Picker(Form.pnlTo).Value)
            ' Neither "-" nor an empty box parses as a number, so To keeps its last date.
            Form.The_Num.Text = "-"
            Form.The_Num.Text = ""
            Assert.Equal(#1/3/2026#, Picker(Form.pnlTo).Value)
        End Using
    End Sub

End Class
