Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields. Assigning another control to a field
    ''' moves its handlers to the new instance and unhooks the old one.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, not only from this
    ''' form. Every one of these fields stays Nothing until InitializeComponent assigns it, so no
    ''' code may touch a control before the constructor's designer call has run.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The numbered text boxes run from TextBox1 to TextBox23 and then TextBox25; no TextBox24
    ''' field is declared.
    ''' </summary>
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Label cannot take input focus, so tabbing through the form skips these fields and they
    ''' only show whatever text they were given.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Because these buttons are WithEvents fields, a Sub with a Handles clause such as
    ''' NextGameButton.Click binds at class level. The 100, 500 and 1000 bet buttons are separate
    ''' controls, so each needs its own handler or a shared handler that lists several Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents NextGameButton As System.Windows.Forms.Button
    Friend WithEvents TrainerBet100Button As System.Windows.Forms.Button
    Friend WithEvents TrainerBet500Button As System.Windows.Forms.Button
    Friend WithEvents TrainerBet1000Button As System.Windows.Forms.Button
    Friend WithEvents TrainerResetButton As System.Windows.Forms.Button
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents DetailsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SummaryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ImportButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Shadows hides the Boolean Form.HelpButton, which shows the title-bar help button.
    ''' Me.HelpButton here is this Button, so the title-bar setting can only be reached through
    ''' MyBase.HelpButton.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A GroupBox only groups. The controls it shows sit in its own Controls collection, so their
    ''' Parent is the group box rather than the form, and their Location is measured from the group
    ''' box's corner.
    ''' </summary>
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This is the older DataGrid, not DataGridView. It binds through DataSource and DataMember and
    ''' styles columns through TableStyles, so DataGridView code will not work on it unchanged.
    ''' </summary>
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGrid
    Friend WithEvents ResultsLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Checked is a Boolean. CheckState can only reach Indeterminate when ThreeState is turned on.
    ''' </summary>
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' MainMenu and MenuItem are the older menu classes. They are attached through the form's Menu
    ''' property, not MainMenuStrip, and MenuItem raises Click rather than the ToolStripItem events.
    ''' </summary>
    Friend WithEvents MainMenuBar As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Each MenuItem raises Click when chosen. An item that has children in its MenuItems
    ''' collection opens a submenu instead of acting on its own.
    ''' </summary>
    Friend WithEvents FileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ManualMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ProbabilityTableMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HallStartButton As System.Windows.Forms.Button
    Friend WithEvents HallBet100Button As System.Windows.Forms.Button
    Friend WithEvents HallBet500Button As System.Windows.Forms.Button
    Friend WithEvents HallBet1000Button As System.Windows.Forms.Button
    Friend WithEvents HallResetButton As System.Windows.Forms.Button
    Friend WithEvents NextMachineButton As System.Windows.Forms.Button
    ''' <summary>
    ''' HistoryGrid and DetailGrid are the same older DataGrid class as ResultsGrid, so the same
    ''' DataSource, DataMember and TableStyles rules apply to them.
    ''' </summary>
    Friend WithEvents HistoryGrid As System.Windows.Forms.DataGrid
    Friend WithEvents DetailGrid As System.Windows.Forms.DataGrid
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents LoopButton As System.Windows.Forms.Button
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CityTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ZipTextBox is a plain TextBox, so a code keeps leading zeros and any non-digit characters
    ''' exactly as typed; nothing here turns it into a number.
    ''' </summary>
    Friend WithEvents ZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents ZipLabel As System.Windows.Forms.Label
    Friend WithEvents CountryLabel As System.Windows.Forms.Label
    Friend WithEvents StateLabel As System.Windows.Forms.Label
    Friend WithEvents CompanyLabel As System.Windows.Forms.Label
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CompanyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FaxTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WebsiteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LastNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MiddleNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SuffixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrefixTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' BirthdayTextBox holds free text, not a DateTime. Any code that needs a date must parse Text
    ''' itself and deal with empty or malformed input.
    ''' </summary>
    Friend WithEvents BirthdayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BirthdayLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents FaxLabel As System.Windows.Forms.Label
    Friend WithEvents MobileLabel As System.Windows.Forms.Label
    Friend WithEvents RegistrationMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SeedMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ScoreSheetButton As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Construction runs in a fixed order: the base Form first, then the designer call that creates
    ''' and places every control, then the game, buffers, grid formatters and data objects.
    ''' </summary>
    Public Sub New()
        ' The Form constructor sets up the window's default properties before any control or field
        ' below exists.
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' GameState is built from this form and the constant 20000. Since the designer call has
        ' already run, every control field is assigned by the time GameRound's constructor
        ' receives Me.
        GameState = New GameRound(Me, 20000)
        ' ArrayList holds items as Object, so code that reads _levelChoices must cast each item
        ' back to its real type.
        _levelChoices = New ArrayList
        ' The log buffer starts empty. Text appended to it stays in memory until some code reads
        ' or clears the builder.
        _logBuffer = New System.Text.StringBuilder
        ' PlaySpins writes indexes 0 to 600 (games × 0.06 up to 10000 games).
        ReDim _chartData(600)
        ' Each of the three binders gets its own new GridFormatter rather than one shared object,
        ' so changing one binder's instance leaves the other two untouched.
        _gameGridBinder = New GridFormatter
        _playerGridBinder = New GridFormatter
        _rivalGridBinder = New GridFormatter
        ' Logger is created before Database is assigned, and nothing in this constructor connects
        ' the two. Any link between them has to be made by the code that uses them.
        Logger = New SqlDataAccess
        ' The one database the program opens is the one EvaDataBuilder holds.
        Database = AppSettings.[Shared].Link
    End Sub

End Class
