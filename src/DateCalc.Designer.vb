Partial Class DateCalc
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlTo As System.Windows.Forms.Panel
    Friend WithEvents pnlFrom As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents To_Right As System.Windows.Forms.Button
    Friend WithEvents To_Left As System.Windows.Forms.Button
    Friend WithEvents Quit As System.Windows.Forms.Button
    Friend WithEvents From_Right As System.Windows.Forms.Button
    Friend WithEvents From_Left As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Date_From_Label As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents The_Weeks As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Weekofyear_To As System.Windows.Forms.Label
    Friend WithEvents Weekofyear_From As System.Windows.Forms.Label
    Friend WithEvents Dayofyear_To As System.Windows.Forms.Label
    Friend WithEvents Dayofyear_From As System.Windows.Forms.Label
    Friend WithEvents Dayofweek_To As System.Windows.Forms.Label
    Friend WithEvents Dayofweek_From As System.Windows.Forms.Label
    Friend WithEvents The_Num As System.Windows.Forms.TextBox
    Friend WithEvents Date_To As System.Windows.Forms.TextBox
    Friend WithEvents Both_Dates As System.Windows.Forms.CheckBox
    Friend WithEvents Date_To_Label As System.Windows.Forms.Label
    Friend WithEvents Date_From As System.Windows.Forms.TextBox
    Friend WithEvents Help As System.Windows.Forms.Button
    Friend WithEvents About As System.Windows.Forms.Button
    Friend WithEvents Calc As System.Windows.Forms.Button
    Friend WithEvents Reset As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DateCalc))
        Me.Label6 = New System.Windows.Forms.Label
        Me.To_Right = New System.Windows.Forms.Button
        Me.To_Left = New System.Windows.Forms.Button
        Me.From_Right = New System.Windows.Forms.Button
        Me.From_Left = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.The_Weeks = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Weekofyear_To = New System.Windows.Forms.Label
        Me.Weekofyear_From = New System.Windows.Forms.Label
        Me.Dayofyear_To = New System.Windows.Forms.Label
        Me.Dayofyear_From = New System.Windows.Forms.Label
        Me.Dayofweek_To = New System.Windows.Forms.Label
        Me.Dayofweek_From = New System.Windows.Forms.Label
        Me.The_Num = New System.Windows.Forms.TextBox
        Me.Both_Dates = New System.Windows.Forms.CheckBox
        Me.Date_To_Label = New System.Windows.Forms.Label
        Me.Date_From = New System.Windows.Forms.TextBox
        Me.Help = New System.Windows.Forms.Button
        Me.About = New System.Windows.Forms.Button
        Me.Calc = New System.Windows.Forms.Button
        Me.Reset = New System.Windows.Forms.Button
        Me.Date_To = New System.Windows.Forms.TextBox
        Me.Date_From_Label = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Quit = New System.Windows.Forms.Button
        Me.pnlFrom = New System.Windows.Forms.Panel
        Me.pnlTo = New System.Windows.Forms.Panel
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(48, 0)
        Me.Label6.Size = New System.Drawing.Size(145, 19)
        Me.Label6.Text = "Date Calc 1.2"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'To_Right
        '
        Me.To_Right.Location = New System.Drawing.Point(96, 96)
        Me.To_Right.Size = New System.Drawing.Size(16, 16)
        Me.To_Right.Text = ">"
        '
        'To_Left
        '
        Me.To_Left.Location = New System.Drawing.Point(48, 96)
        Me.To_Left.Size = New System.Drawing.Size(16, 16)
        Me.To_Left.Text = "<"
        '
        'From_Right
        '
        Me.From_Right.Location = New System.Drawing.Point(96, 24)
        Me.From_Right.Size = New System.Drawing.Size(16, 16)
        Me.From_Right.Text = ">"
        '
        'From_Left
        '
        Me.From_Left.Location = New System.Drawing.Point(48, 24)
        Me.From_Left.Size = New System.Drawing.Size(16, 16)
        Me.From_Left.Text = "<"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(120, 120)
        Me.Label5.Size = New System.Drawing.Size(41, 17)
        Me.Label5.Text = "# Wks"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(72, 120)
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.Text = "# Days"
        '
        'The_Weeks
        '
        Me.The_Weeks.Location = New System.Drawing.Point(120, 144)
        Me.The_Weeks.Size = New System.Drawing.Size(41, 25)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(200, 24)
        Me.Label3.Size = New System.Drawing.Size(32, 17)
        Me.Label3.Text = "WoY"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(168, 24)
        Me.Label2.Size = New System.Drawing.Size(32, 17)
        Me.Label2.Text = "DoY"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(128, 24)
        Me.Label1.Size = New System.Drawing.Size(33, 17)
        Me.Label1.Text = "DoW"
        '
        'Weekofyear_To
        '
        Me.Weekofyear_To.Location = New System.Drawing.Point(208, 72)
        Me.Weekofyear_To.Size = New System.Drawing.Size(25, 25)
        '
        'Weekofyear_From
        '
        Me.Weekofyear_From.Location = New System.Drawing.Point(208, 40)
        Me.Weekofyear_From.Size = New System.Drawing.Size(25, 25)
        '
        'Dayofyear_To
        '
        Me.Dayofyear_To.Location = New System.Drawing.Point(168, 72)
        Me.Dayofyear_To.Size = New System.Drawing.Size(33, 25)
        '
        'Dayofyear_From
        '
        Me.Dayofyear_From.Location = New System.Drawing.Point(168, 40)
        Me.Dayofyear_From.Size = New System.Drawing.Size(33, 25)
        '
        'Dayofweek_To
        '
        Me.Dayofweek_To.Location = New System.Drawing.Point(128, 72)
        Me.Dayofweek_To.Size = New System.Drawing.Size(33, 25)
        '
        'Dayofweek_From
        '
        Me.Dayofweek_From.Location = New System.Drawing.Point(128, 40)
        Me.Dayofweek_From.Size = New System.Drawing.Size(33, 25)
        '
        'The_Num
        '
        Me.The_Num.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        Me.The_Num.Location = New System.Drawing.Point(72, 144)
        Me.The_Num.Size = New System.Drawing.Size(41, 22)
        Me.The_Num.Text = ""
        '
        'Both_Dates
        '
        Me.Both_Dates.Location = New System.Drawing.Point(48, 176)
        Me.Both_Dates.Size = New System.Drawing.Size(136, 17)
        Me.Both_Dates.Text = "Include both dates?"
        '
        'Date_To_Label
        '
        Me.Date_To_Label.Location = New System.Drawing.Point(8, 72)
        Me.Date_To_Label.Size = New System.Drawing.Size(24, 17)
        Me.Date_To_Label.Text = "To:"
        '
        'Date_From
        '
        Me.Date_From.Enabled = False
        Me.Date_From.Location = New System.Drawing.Point(24, 200)
        Me.Date_From.Size = New System.Drawing.Size(72, 22)
        Me.Date_From.Text = ""
        Me.Date_From.Visible = False
        '
        'Help
        '
        Me.Help.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Help.Location = New System.Drawing.Point(192, 232)
        Me.Help.Size = New System.Drawing.Size(48, 25)
        Me.Help.Text = "Help"
        '
        'About
        '
        Me.About.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.About.Location = New System.Drawing.Point(0, 232)
        Me.About.Size = New System.Drawing.Size(48, 25)
        Me.About.Text = "About"
        '
        'Calc
        '
        Me.Calc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Calc.Location = New System.Drawing.Point(144, 232)
        Me.Calc.Size = New System.Drawing.Size(48, 25)
        Me.Calc.Text = "Calc"
        '
        'Reset
        '
        Me.Reset.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Reset.Location = New System.Drawing.Point(48, 232)
        Me.Reset.Size = New System.Drawing.Size(48, 25)
        Me.Reset.Text = "Reset"
        '
        'Date_To
        '
        Me.Date_To.Enabled = False
        Me.Date_To.Location = New System.Drawing.Point(120, 200)
        Me.Date_To.Size = New System.Drawing.Size(72, 22)
        Me.Date_To.Text = ""
        Me.Date_To.Visible = False
        '
        'Date_From_Label
        '
        Me.Date_From_Label.Location = New System.Drawing.Point(0, 40)
        Me.Date_From_Label.Size = New System.Drawing.Size(33, 17)
        Me.Date_From_Label.Text = "From:"
        '
        'Quit
        '
        Me.Quit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Quit.Location = New System.Drawing.Point(96, 232)
        Me.Quit.Size = New System.Drawing.Size(48, 25)
        Me.Quit.Text = "Quit"
        '
        'pnlFrom
        '
        Me.pnlFrom.Location = New System.Drawing.Point(32, 40)
        Me.pnlFrom.Size = New System.Drawing.Size(88, 24)
        '
        'pnlTo
        '
        Me.pnlTo.Location = New System.Drawing.Point(32, 72)
        Me.pnlTo.Size = New System.Drawing.Size(88, 24)
        '
        'DateCalc
        '
        Me.Controls.Add(Me.pnlTo)
        Me.Controls.Add(Me.pnlFrom)
        Me.Controls.Add(Me.Quit)
        Me.Controls.Add(Me.Date_From_Label)
        Me.Controls.Add(Me.Date_To)
        Me.Controls.Add(Me.Reset)
        Me.Controls.Add(Me.Help)
        Me.Controls.Add(Me.About)
        Me.Controls.Add(Me.Calc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.To_Right)
        Me.Controls.Add(Me.To_Left)
        Me.Controls.Add(Me.From_Right)
        Me.Controls.Add(Me.From_Left)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.The_Weeks)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Weekofyear_To)
        Me.Controls.Add(Me.Weekofyear_From)
        Me.Controls.Add(Me.Dayofyear_To)
        Me.Controls.Add(Me.Dayofyear_From)
        Me.Controls.Add(Me.Dayofweek_To)
        Me.Controls.Add(Me.Dayofweek_From)
        Me.Controls.Add(Me.The_Num)
        Me.Controls.Add(Me.Both_Dates)
        Me.Controls.Add(Me.Date_To_Label)
        Me.Controls.Add(Me.Date_From)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Text = "Form1"

    End Sub

End Class
