Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.TextBox2 = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ComboBox1 = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.TextBox3 = New System.Windows.Forms.TextBox()
		Me.TextBox4 = New System.Windows.Forms.TextBox()
		Me.TextBox5 = New System.Windows.Forms.TextBox()
		Me.TextBox6 = New System.Windows.Forms.TextBox()
		Me.TextBox7 = New System.Windows.Forms.TextBox()
		Me.TextBox8 = New System.Windows.Forms.TextBox()
		Me.TextBox9 = New System.Windows.Forms.TextBox()
		Me.TextBox10 = New System.Windows.Forms.TextBox()
		Me.TextBox11 = New System.Windows.Forms.TextBox()
		Me.TextBox12 = New System.Windows.Forms.TextBox()
		Me.TextBox13 = New System.Windows.Forms.TextBox()
		Me.TextBox14 = New System.Windows.Forms.TextBox()
		Me.TextBox15 = New System.Windows.Forms.TextBox()
		Me.TextBox16 = New System.Windows.Forms.TextBox()
		Me.TextBox17 = New System.Windows.Forms.TextBox()
		Me.TextBox18 = New System.Windows.Forms.TextBox()
		Me.TextBox19 = New System.Windows.Forms.TextBox()
		Me.TextBox20 = New System.Windows.Forms.TextBox()
		Me.TextBox21 = New System.Windows.Forms.TextBox()
		Me.TextBox22 = New System.Windows.Forms.TextBox()
		Me.TextBox23 = New System.Windows.Forms.TextBox()
		Me.TextBox25 = New System.Windows.Forms.TextBox()
		Me.StatusLabel = New System.Windows.Forms.Label()
		Me.NextGameButton = New System.Windows.Forms.Button()
		Me.TrainerBet100Button = New System.Windows.Forms.Button()
		Me.TrainerBet500Button = New System.Windows.Forms.Button()
		Me.TrainerBet1000Button = New System.Windows.Forms.Button()
		Me.TrainerResetButton = New System.Windows.Forms.Button()
		Me.SearchTextBox = New System.Windows.Forms.TextBox()
		Me.FilterGroupBox = New System.Windows.Forms.GroupBox()
		Me.FilterLabel = New System.Windows.Forms.Label()
		Me.DetailsGroupBox = New System.Windows.Forms.GroupBox()
		Me.SummaryGroupBox = New System.Windows.Forms.GroupBox()
		Me.SummaryTextBox = New System.Windows.Forms.TextBox()
		Me.SummaryLabel = New System.Windows.Forms.Label()
		Me.ApplyButton = New System.Windows.Forms.Button()
		Me.ClearButton = New System.Windows.Forms.Button()
		Me.PrintButton = New System.Windows.Forms.Button()
		Me.ExportButton = New System.Windows.Forms.Button()
		Me.ImportButton = New System.Windows.Forms.Button()
		Me.HelpButton = New System.Windows.Forms.Button()
		Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
		Me.ResultsGrid = New System.Windows.Forms.DataGrid()
		Me.ResultsLabel = New System.Windows.Forms.Label()
		Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
		Me.MainMenuBar = New System.Windows.Forms.MainMenu()
		Me.FileMenuItem = New System.Windows.Forms.MenuItem()
		Me.ExitMenuItem = New System.Windows.Forms.MenuItem()
		Me.SettingsMenuItem = New System.Windows.Forms.MenuItem()
		Me.SeedMenuItem = New System.Windows.Forms.MenuItem()
		Me.HelpMenuItem = New System.Windows.Forms.MenuItem()
		Me.ManualMenuItem = New System.Windows.Forms.MenuItem()
		Me.ProbabilityTableMenuItem = New System.Windows.Forms.MenuItem()
		Me.RegistrationMenuItem = New System.Windows.Forms.MenuItem()
		Me.AboutMenuItem = New System.Windows.Forms.MenuItem()
		Me.HallStartButton = New System.Windows.Forms.Button()
		Me.HallBet100Button = New System.Windows.Forms.Button()
		Me.HallBet500Button = New System.Windows.Forms.Button()
		Me.HallBet1000Button = New System.Windows.Forms.Button()
		Me.HallResetButton = New System.Windows.Forms.Button()
		Me.NextMachineButton = New System.Windows.Forms.Button()
		Me.HistoryGrid = New System.Windows.Forms.DataGrid()
		Me.DetailGrid = New System.Windows.Forms.DataGrid()
		Me.DetailLabel = New System.Windows.Forms.Label()
		Me.NameTextBox = New System.Windows.Forms.TextBox()
		Me.EmailTextBox = New System.Windows.Forms.TextBox()
		Me.EmailLabel = New System.Windows.Forms.Label()
		Me.NameLabel = New System.Windows.Forms.Label()
		Me.PhoneLabel = New System.Windows.Forms.Label()
		Me.AddressLabel = New System.Windows.Forms.Label()
		Me.LoopButton = New System.Windows.Forms.Button()
		Me.PhoneTextBox = New System.Windows.Forms.TextBox()
		Me.AddressTextBox = New System.Windows.Forms.TextBox()
		Me.ContactGroupBox = New System.Windows.Forms.GroupBox()
		Me.FirstNameTextBox = New System.Windows.Forms.TextBox()
		Me.LastNameTextBox = New System.Windows.Forms.TextBox()
		Me.MiddleNameTextBox = New System.Windows.Forms.TextBox()
		Me.SuffixTextBox = New System.Windows.Forms.TextBox()
		Me.PrefixTextBox = New System.Windows.Forms.TextBox()
		Me.BirthdayTextBox = New System.Windows.Forms.TextBox()
		Me.NotesTextBox = New System.Windows.Forms.TextBox()
		Me.CompanyTextBox = New System.Windows.Forms.TextBox()
		Me.TitleTextBox = New System.Windows.Forms.TextBox()
		Me.FaxTextBox = New System.Windows.Forms.TextBox()
		Me.MobileTextBox = New System.Windows.Forms.TextBox()
		Me.WebsiteTextBox = New System.Windows.Forms.TextBox()
		Me.StateTextBox = New System.Windows.Forms.TextBox()
		Me.CountryTextBox = New System.Windows.Forms.TextBox()
		Me.ZipTextBox = New System.Windows.Forms.TextBox()
		Me.CityTextBox = New System.Windows.Forms.TextBox()
		Me.NotesLabel = New System.Windows.Forms.Label()
		Me.CompanyLabel = New System.Windows.Forms.Label()
		Me.StateLabel = New System.Windows.Forms.Label()
		Me.ZipLabel = New System.Windows.Forms.Label()
		Me.CityLabel = New System.Windows.Forms.Label()
		Me.CountryLabel = New System.Windows.Forms.Label()
		Me.BirthdayLabel = New System.Windows.Forms.Label()
		Me.TitleLabel = New System.Windows.Forms.Label()
		Me.FaxLabel = New System.Windows.Forms.Label()
		Me.MobileLabel = New System.Windows.Forms.Label()
		Me.ScoreSheetButton = New System.Windows.Forms.Button()
		Me.FilterGroupBox.SuspendLayout()
		Me.DetailsGroupBox.SuspendLayout()
		Me.SummaryGroupBox.SuspendLayout()
		Me.OptionsGroupBox.SuspendLayout()
		CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ContactGroupBox.SuspendLayout()
		Me.SuspendLayout()
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(270, 55)
		Me.Button1.Name = "Button1"
		Me.Button1.TabIndex = 0
		Me.Button1.Text = "Start"
		'
		'TextBox1
		'
		Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.TextBox1.Location = New System.Drawing.Point(206, 57)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(56, 19)
		Me.TextBox1.TabIndex = 2
		Me.TextBox1.Text = ""
		Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox2
		'
		Me.TextBox2.Location = New System.Drawing.Point(64, 112)
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(64, 19)
		Me.TextBox2.TabIndex = 3
		Me.TextBox2.Text = ""
		Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(33, 65)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(40, 16)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = "設定"
		'
		'ComboBox1
		'
		Me.ComboBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ComboBox1.Location = New System.Drawing.Point(64, 57)
		Me.ComboBox1.Name = "ComboBox1"
		Me.ComboBox1.Size = New System.Drawing.Size(56, 20)
		Me.ComboBox1.TabIndex = 10
		Me.ComboBox1.Text = "ComboBox1"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(150, 65)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(48, 16)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "ゲーム数"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(16, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(48, 16)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "メダル数"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(19, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(48, 16)
		Me.Label4.TabIndex = 11
		Me.Label4.Text = "赤７"
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(76, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(48, 16)
		Me.Label5.TabIndex = 12
		Me.Label5.Text = "青７"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(132, 16)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(48, 16)
		Me.Label6.TabIndex = 13
		Me.Label6.Text = "黄７"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(188, 16)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(48, 16)
		Me.Label7.TabIndex = 14
		Me.Label7.Text = "REG"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(16, 16)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(48, 16)
		Me.Label8.TabIndex = 15
		Me.Label8.Text = "ベル"
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(64, 16)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(48, 16)
		Me.Label9.TabIndex = 16
		Me.Label9.Text = "スイカ"
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(113, 16)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(48, 16)
		Me.Label10.TabIndex = 17
		Me.Label10.Text = "チェリー"
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(17, 16)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(48, 16)
		Me.Label11.TabIndex = 18
		Me.Label11.Text = "スイカ"
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(66, 16)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(48, 16)
		Me.Label12.TabIndex = 19
		Me.Label12.Text = "チェリー"
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(114, 19)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(55, 16)
		Me.Label13.TabIndex = 20
		Me.Label13.Text = "RCハズレ"
		'
		'TextBox3
		'
		Me.TextBox3.Location = New System.Drawing.Point(17, 32)
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(40, 19)
		Me.TextBox3.TabIndex = 21
		Me.TextBox3.Text = ""
		Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox4
		'
		Me.TextBox4.Location = New System.Drawing.Point(73, 32)
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.Size = New System.Drawing.Size(40, 19)
		Me.TextBox4.TabIndex = 21
		Me.TextBox4.Text = ""
		Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox5
		'
		Me.TextBox5.Location = New System.Drawing.Point(129, 32)
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.Size = New System.Drawing.Size(40, 19)
		Me.TextBox5.TabIndex = 21
		Me.TextBox5.Text = ""
		Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox6
		'
		Me.TextBox6.Location = New System.Drawing.Point(185, 32)
		Me.TextBox6.Name = "TextBox6"
		Me.TextBox6.Size = New System.Drawing.Size(40, 19)
		Me.TextBox6.TabIndex = 21
		Me.TextBox6.Text = ""
		Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox7
		'
		Me.TextBox7.Location = New System.Drawing.Point(17, 56)
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.Size = New System.Drawing.Size(40, 19)
		Me.TextBox7.TabIndex = 24
		Me.TextBox7.Text = ""
		Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox8
		'
		Me.TextBox8.Location = New System.Drawing.Point(73, 56)
		Me.TextBox8.Name = "TextBox8"
		Me.TextBox8.Size = New System.Drawing.Size(40, 19)
		Me.TextBox8.TabIndex = 25
		Me.TextBox8.Text = ""
		Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox9
		'
		Me.TextBox9.Location = New System.Drawing.Point(129, 56)
		Me.TextBox9.Name = "TextBox9"
		Me.TextBox9.Size = New System.Drawing.Size(40, 19)
		Me.TextBox9.TabIndex = 22
		Me.TextBox9.Text = ""
		Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox10
		'
		Me.TextBox10.Location = New System.Drawing.Point(185, 56)
		Me.TextBox10.Name = "TextBox10"
		Me.TextBox10.Size = New System.Drawing.Size(40, 19)
		Me.TextBox10.TabIndex = 23
		Me.TextBox10.Text = ""
		Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox11
		'
		Me.TextBox11.Location = New System.Drawing.Point(64, 86)
		Me.TextBox11.Name = "TextBox11"
		Me.TextBox11.Size = New System.Drawing.Size(64, 19)
		Me.TextBox11.TabIndex = 26
		Me.TextBox11.Text = ""
		Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox12
		'
		Me.TextBox12.Location = New System.Drawing.Point(16, 32)
		Me.TextBox12.Name = "TextBox12"
		Me.TextBox12.Size = New System.Drawing.Size(40, 19)
		Me.TextBox12.TabIndex = 31
		Me.TextBox12.Text = ""
		Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox13
		'
		Me.TextBox13.Location = New System.Drawing.Point(65, 32)
		Me.TextBox13.Name = "TextBox13"
		Me.TextBox13.Size = New System.Drawing.Size(40, 19)
		Me.TextBox13.TabIndex = 32
		Me.TextBox13.Text = ""
		Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox14
		'
		Me.TextBox14.Location = New System.Drawing.Point(116, 32)
		Me.TextBox14.Name = "TextBox14"
		Me.TextBox14.Size = New System.Drawing.Size(40, 19)
		Me.TextBox14.TabIndex = 30
		Me.TextBox14.Text = ""
		Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox15
		'
		Me.TextBox15.Location = New System.Drawing.Point(16, 56)
		Me.TextBox15.Name = "TextBox15"
		Me.TextBox15.Size = New System.Drawing.Size(40, 19)
		Me.TextBox15.TabIndex = 27
		Me.TextBox15.Text = ""
		Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox16
		'
		Me.TextBox16.Location = New System.Drawing.Point(65, 56)
		Me.TextBox16.Name = "TextBox16"
		Me.TextBox16.Size = New System.Drawing.Size(40, 19)
		Me.TextBox16.TabIndex = 28
		Me.TextBox16.Text = ""
		Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox17
		'
		Me.TextBox17.Location = New System.Drawing.Point(116, 56)
		Me.TextBox17.Name = "TextBox17"
		Me.TextBox17.Size = New System.Drawing.Size(40, 19)
		Me.TextBox17.TabIndex = 29
		Me.TextBox17.Text = ""
		Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox18
		'
		Me.TextBox18.Location = New System.Drawing.Point(15, 32)
		Me.TextBox18.Name = "TextBox18"
		Me.TextBox18.Size = New System.Drawing.Size(40, 19)
		Me.TextBox18.TabIndex = 35
		Me.TextBox18.Text = ""
		Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox19
		'
		Me.TextBox19.Location = New System.Drawing.Point(66, 32)
		Me.TextBox19.Name = "TextBox19"
		Me.TextBox19.Size = New System.Drawing.Size(40, 19)
		Me.TextBox19.TabIndex = 36
		Me.TextBox19.Text = ""
		Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox20
		'
		Me.TextBox20.Location = New System.Drawing.Point(15, 56)
		Me.TextBox20.Name = "TextBox20"
		Me.TextBox20.Size = New System.Drawing.Size(40, 19)
		Me.TextBox20.TabIndex = 33
		Me.TextBox20.Text = ""
		Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox21
		'
		Me.TextBox21.Location = New System.Drawing.Point(66, 56)
		Me.TextBox21.Name = "TextBox21"
		Me.TextBox21.Size = New System.Drawing.Size(40, 19)
		Me.TextBox21.TabIndex = 34
		Me.TextBox21.Text = ""
		Me.TextBox21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox22
		'
		Me.TextBox22.Location = New System.Drawing.Point(117, 32)
		Me.TextBox22.Name = "TextBox22"
		Me.TextBox22.Size = New System.Drawing.Size(40, 19)
		Me.TextBox22.TabIndex = 38
		Me.TextBox22.Text = ""
		Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox23
		'
		Me.TextBox23.Location = New System.Drawing.Point(117, 56)
		Me.TextBox23.Name = "TextBox23"
		Me.TextBox23.Size = New System.Drawing.Size(40, 19)
		Me.TextBox23.TabIndex = 37
		Me.TextBox23.Text = ""
		Me.TextBox23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TextBox25
		'
		Me.TextBox25.Location = New System.Drawing.Point(160, 112)
		Me.TextBox25.Name = "TextBox25"
		Me.TextBox25.Size = New System.Drawing.Size(56, 19)
		Me.TextBox25.TabIndex = 40
		Me.TextBox25.Text = ""
		Me.TextBox25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'StatusLabel
		'
		Me.StatusLabel.Location = New System.Drawing.Point(216, 120)
		Me.StatusLabel.Name = "Label14"
		Me.StatusLabel.Size = New System.Drawing.Size(48, 16)
		Me.StatusLabel.TabIndex = 9
		Me.StatusLabel.Text = "@8000G"
		'
		'NextGameButton
		'
		Me.NextGameButton.Location = New System.Drawing.Point(376, 96)
		Me.NextGameButton.Name = "Button8"
		Me.NextGameButton.TabIndex = 41
		Me.NextGameButton.Text = "NextGame"
		'
		'TrainerBet100Button
		'
		Me.TrainerBet100Button.Enabled = False
		Me.TrainerBet100Button.Location = New System.Drawing.Point(376, 128)
		Me.TrainerBet100Button.Name = "Button9"
		Me.TrainerBet100Button.TabIndex = 42
		Me.TrainerBet100Button.Text = "+100G"
		'
		'TrainerBet500Button
		'
		Me.TrainerBet500Button.Enabled = False
		Me.TrainerBet500Button.Location = New System.Drawing.Point(376, 160)
		Me.TrainerBet500Button.Name = "Button10"
		Me.TrainerBet500Button.TabIndex = 43
		Me.TrainerBet500Button.Text = "+500G"
		'
		'TrainerBet1000Button
		'
		Me.TrainerBet1000Button.Enabled = False
		Me.TrainerBet1000Button.Location = New System.Drawing.Point(376, 192)
		Me.TrainerBet1000Button.Name = "Button11"
		Me.TrainerBet1000Button.TabIndex = 44
		Me.TrainerBet1000Button.Text = "+1000G"
		'
		'TrainerResetButton
		'
		Me.TrainerResetButton.Location = New System.Drawing.Point(560, 200)
		Me.TrainerResetButton.Name = "Button12"
		Me.TrainerResetButton.TabIndex = 45
		Me.TrainerResetButton.Text = "履歴リセット"
		'
		'SearchTextBox
		'
		Me.SearchTextBox.Location = New System.Drawing.Point(408, 61)
		Me.SearchTextBox.Name = "TextBox26"
		Me.SearchTextBox.Size = New System.Drawing.Size(64, 19)
		Me.SearchTextBox.TabIndex = 46
		Me.SearchTextBox.Text = ""
		Me.SearchTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'FilterGroupBox
		'
		Me.FilterGroupBox.Controls.Add(Me.TextBox10)
		Me.FilterGroupBox.Controls.Add(Me.TextBox9)
		Me.FilterGroupBox.Controls.Add(Me.TextBox8)
		Me.FilterGroupBox.Controls.Add(Me.TextBox7)
		Me.FilterGroupBox.Controls.Add(Me.TextBox6)
		Me.FilterGroupBox.Controls.Add(Me.TextBox5)
		Me.FilterGroupBox.Controls.Add(Me.TextBox4)
		Me.FilterGroupBox.Controls.Add(Me.TextBox3)
		Me.FilterGroupBox.Controls.Add(Me.Label7)
		Me.FilterGroupBox.Controls.Add(Me.Label6)
		Me.FilterGroupBox.Controls.Add(Me.Label5)
		Me.FilterGroupBox.Controls.Add(Me.Label4)
		Me.FilterGroupBox.Location = New System.Drawing.Point(16, 144)
		Me.FilterGroupBox.Name = "GroupBox1"
		Me.FilterGroupBox.Size = New System.Drawing.Size(240, 88)
		Me.FilterGroupBox.TabIndex = 47
		Me.FilterGroupBox.TabStop = False
		Me.FilterGroupBox.Text = "ボーナス"
		'
		'FilterLabel
		'
		Me.FilterLabel.Location = New System.Drawing.Point(16, 91)
		Me.FilterLabel.Name = "Label15"
		Me.FilterLabel.Size = New System.Drawing.Size(48, 16)
		Me.FilterLabel.TabIndex = 9
		Me.FilterLabel.Text = "ゲーム数"
		'
		'DetailsGroupBox
		'
		Me.DetailsGroupBox.Controls.Add(Me.TextBox12)
		Me.DetailsGroupBox.Controls.Add(Me.Label10)
		Me.DetailsGroupBox.Controls.Add(Me.TextBox17)
		Me.DetailsGroupBox.Controls.Add(Me.Label8)
		Me.DetailsGroupBox.Controls.Add(Me.TextBox16)
		Me.DetailsGroupBox.Controls.Add(Me.Label9)
		Me.DetailsGroupBox.Controls.Add(Me.TextBox15)
		Me.DetailsGroupBox.Controls.Add(Me.TextBox14)
		Me.DetailsGroupBox.Controls.Add(Me.TextBox13)
		Me.DetailsGroupBox.Location = New System.Drawing.Point(16, 248)
		Me.DetailsGroupBox.Name = "GroupBox2"
		Me.DetailsGroupBox.Size = New System.Drawing.Size(168, 88)
		Me.DetailsGroupBox.TabIndex = 48
		Me.DetailsGroupBox.TabStop = False
		Me.DetailsGroupBox.Text = "小役"
		'
		'SummaryGroupBox
		'
		Me.SummaryGroupBox.Controls.Add(Me.TextBox23)
		Me.SummaryGroupBox.Controls.Add(Me.TextBox22)
		Me.SummaryGroupBox.Controls.Add(Me.TextBox21)
		Me.SummaryGroupBox.Controls.Add(Me.TextBox20)
		Me.SummaryGroupBox.Controls.Add(Me.TextBox19)
		Me.SummaryGroupBox.Controls.Add(Me.TextBox18)
		Me.SummaryGroupBox.Controls.Add(Me.Label11)
		Me.SummaryGroupBox.Controls.Add(Me.Label12)
		Me.SummaryGroupBox.Controls.Add(Me.Label13)
		Me.SummaryGroupBox.Location = New System.Drawing.Point(16, 352)
		Me.SummaryGroupBox.Name = "GroupBox3"
		Me.SummaryGroupBox.Size = New System.Drawing.Size(168, 96)
		Me.SummaryGroupBox.TabIndex = 49
		Me.SummaryGroupBox.TabStop = False
		Me.SummaryGroupBox.Text = "ボーナス中小役"
		'
		'SummaryTextBox
		'
		Me.SummaryTextBox.Location = New System.Drawing.Point(550, 61)
		Me.SummaryTextBox.Name = "TextBox27"
		Me.SummaryTextBox.Size = New System.Drawing.Size(56, 19)
		Me.SummaryTextBox.TabIndex = 50
		Me.SummaryTextBox.Text = ""
		Me.SummaryTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'SummaryLabel
		'
		Me.SummaryLabel.Location = New System.Drawing.Point(502, 69)
		Me.SummaryLabel.Name = "Label16"
		Me.SummaryLabel.Size = New System.Drawing.Size(48, 16)
		Me.SummaryLabel.TabIndex = 9
		Me.SummaryLabel.Text = "平均点"
		'
		'ApplyButton
		'
		Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
		Me.ApplyButton.Enabled = False
		Me.ApplyButton.Location = New System.Drawing.Point(16, 24)
		Me.ApplyButton.Name = "Button2"
		Me.ApplyButton.Size = New System.Drawing.Size(24, 23)
		Me.ApplyButton.TabIndex = 51
		Me.ApplyButton.Text = "1"
		'
		'ClearButton
		'
		Me.ClearButton.Enabled = False
		Me.ClearButton.Location = New System.Drawing.Point(48, 24)
		Me.ClearButton.Name = "Button3"
		Me.ClearButton.Size = New System.Drawing.Size(24, 23)
		Me.ClearButton.TabIndex = 51
		Me.ClearButton.Text = "2"
		'
		'PrintButton
		'
		Me.PrintButton.Enabled = False
		Me.PrintButton.Location = New System.Drawing.Point(80, 24)
		Me.PrintButton.Name = "Button4"
		Me.PrintButton.Size = New System.Drawing.Size(24, 23)
		Me.PrintButton.TabIndex = 51
		Me.PrintButton.Text = "3"
		'
		'ExportButton
		'
		Me.ExportButton.Enabled = False
		Me.ExportButton.Location = New System.Drawing.Point(16, 56)
		Me.ExportButton.Name = "Button5"
		Me.ExportButton.Size = New System.Drawing.Size(24, 23)
		Me.ExportButton.TabIndex = 51
		Me.ExportButton.Text = "4"
		'
		'ImportButton
		'
		Me.ImportButton.Enabled = False
		Me.ImportButton.Location = New System.Drawing.Point(48, 56)
		Me.ImportButton.Name = "Button6"
		Me.ImportButton.Size = New System.Drawing.Size(24, 23)
		Me.ImportButton.TabIndex = 51
		Me.ImportButton.Text = "5"
		'
		'HelpButton
		'
		Me.HelpButton.Enabled = False
		Me.HelpButton.Location = New System.Drawing.Point(80, 56)
		Me.HelpButton.Name = "Button7"
		Me.HelpButton.Size = New System.Drawing.Size(24, 23)
		Me.HelpButton.TabIndex = 51
		Me.HelpButton.Text = "6"
		'
		'OptionsGroupBox
		'
		Me.OptionsGroupBox.Controls.Add(Me.ApplyButton)
		Me.OptionsGroupBox.Controls.Add(Me.ImportButton)
		Me.OptionsGroupBox.Controls.Add(Me.PrintButton)
		Me.OptionsGroupBox.Controls.Add(Me.ClearButton)
		Me.OptionsGroupBox.Controls.Add(Me.ExportButton)
		Me.OptionsGroupBox.Controls.Add(Me.HelpButton)
		Me.OptionsGroupBox.Location = New System.Drawing.Point(512, 96)
		Me.OptionsGroupBox.Name = "GroupBox4"
		Me.OptionsGroupBox.Size = New System.Drawing.Size(120, 96)
		Me.OptionsGroupBox.TabIndex = 52
		Me.OptionsGroupBox.TabStop = False
		Me.OptionsGroupBox.Text = "予想設定"
		'
		'ResultsGrid
		'
		Me.ResultsGrid.DataMember = ""
		Me.ResultsGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.ResultsGrid.Location = New System.Drawing.Point(376, 232)
		Me.ResultsGrid.Name = "DataGrid1"
		Me.ResultsGrid.Size = New System.Drawing.Size(270, 224)
		Me.ResultsGrid.TabIndex = 53
		Me.ResultsGrid.TabStop = False
		'
		'ResultsLabel
		'
		Me.ResultsLabel.Location = New System.Drawing.Point(376, 69)
		Me.ResultsLabel.Name = "Label18"
		Me.ResultsLabel.Size = New System.Drawing.Size(32, 16)
		Me.ResultsLabel.TabIndex = 54
		Me.ResultsLabel.Text = "得点"
		'
		'EnableCheckBox
		'
		Me.EnableCheckBox.Location = New System.Drawing.Point(272, 86)
		Me.EnableCheckBox.Name = "CheckBox1"
		Me.EnableCheckBox.Size = New System.Drawing.Size(80, 24)
		Me.EnableCheckBox.TabIndex = 56
		Me.EnableCheckBox.Text = "出目ログ"
		'
		'MainMenuBar
		'
		Me.MainMenuBar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenuItem, Me.SettingsMenuItem, Me.HelpMenuItem})
		'
		'FileMenuItem
		'
		Me.FileMenuItem.Index = 0
		Me.FileMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ExitMenuItem})
		Me.FileMenuItem.Text = "ファイル"
		'
		'ExitMenuItem
		'
		Me.ExitMenuItem.Index = 0
		Me.ExitMenuItem.Text = "終了"
		'
		'SettingsMenuItem
		'
		Me.SettingsMenuItem.Index = 1
		Me.SettingsMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SeedMenuItem})
		Me.SettingsMenuItem.Text = "設定"
		'
		'SeedMenuItem
		'
		Me.SeedMenuItem.Index = 0
		Me.SeedMenuItem.Text = "乱数シード設定"
		'
		'HelpMenuItem
		'
		Me.HelpMenuItem.Index = 2
		Me.HelpMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ManualMenuItem, Me.ProbabilityTableMenuItem, Me.RegistrationMenuItem, Me.AboutMenuItem})
		Me.HelpMenuItem.Text = "ヘルプ"
		'
		'ManualMenuItem
		'
		Me.ManualMenuItem.Index = 0
		Me.ManualMenuItem.Text = "解説"
		'
		'ProbabilityTableMenuItem
		'
		Me.ProbabilityTableMenuItem.Index = 1
		Me.ProbabilityTableMenuItem.Text = "確率表"
		'
		'RegistrationMenuItem
		'
		Me.RegistrationMenuItem.Index = 2
		Me.RegistrationMenuItem.Text = "シェアウェア登録"
		'
		'AboutMenuItem
		'
		Me.AboutMenuItem.Index = 3
		Me.AboutMenuItem.Text = "バージョン情報"
		'
		'HallStartButton
		'
		Me.HallStartButton.Location = New System.Drawing.Point(712, 64)
		Me.HallStartButton.Name = "Button16"
		Me.HallStartButton.TabIndex = 62
		Me.HallStartButton.Text = "GameStart"
		'
		'HallBet100Button
		'
		Me.HallBet100Button.Enabled = False
		Me.HallBet100Button.Location = New System.Drawing.Point(712, 96)
		Me.HallBet100Button.Name = "Button17"
		Me.HallBet100Button.TabIndex = 63
		Me.HallBet100Button.Text = "+100G"
		'
		'HallBet500Button
		'
		Me.HallBet500Button.Enabled = False
		Me.HallBet500Button.Location = New System.Drawing.Point(712, 128)
		Me.HallBet500Button.Name = "Button18"
		Me.HallBet500Button.TabIndex = 64
		Me.HallBet500Button.Text = "+500G"
		'
		'HallBet1000Button
		'
		Me.HallBet1000Button.Enabled = False
		Me.HallBet1000Button.Location = New System.Drawing.Point(712, 160)
		Me.HallBet1000Button.Name = "Button19"
		Me.HallBet1000Button.TabIndex = 65
		Me.HallBet1000Button.Text = "+1000G"
		'
		'HallResetButton
		'
		Me.HallResetButton.Location = New System.Drawing.Point(712, 200)
		Me.HallResetButton.Name = "Button20"
		Me.HallResetButton.TabIndex = 66
		Me.HallResetButton.Text = "履歴リセット"
		'
		'NextMachineButton
		'
		Me.NextMachineButton.Enabled = False
		Me.NextMachineButton.Location = New System.Drawing.Point(824, 128)
		Me.NextMachineButton.Name = "Button22"
		Me.NextMachineButton.Size = New System.Drawing.Size(144, 23)
		Me.NextMachineButton.TabIndex = 67
		Me.NextMachineButton.Text = "次の台へ"
		'
		'HistoryGrid
		'
		Me.HistoryGrid.CaptionText = "Player"
		Me.HistoryGrid.DataMember = ""
		Me.HistoryGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.HistoryGrid.Location = New System.Drawing.Point(712, 232)
		Me.HistoryGrid.Name = "DataGrid2"
		Me.HistoryGrid.Size = New System.Drawing.Size(270, 224)
		Me.HistoryGrid.TabIndex = 68
		Me.HistoryGrid.TabStop = False
		'
		'DetailGrid
		'
		Me.DetailGrid.CaptionText = "勝男くん"
		Me.DetailGrid.DataMember = ""
		Me.DetailGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.DetailGrid.Location = New System.Drawing.Point(712, 468)
		Me.DetailGrid.Name = "DataGrid3"
		Me.DetailGrid.Size = New System.Drawing.Size(270, 224)
		Me.DetailGrid.TabIndex = 69
		Me.DetailGrid.TabStop = False
		'
		'DetailLabel
		'
		Me.DetailLabel.Location = New System.Drawing.Point(614, 69)
		Me.DetailLabel.Name = "Label17"
		Me.DetailLabel.Size = New System.Drawing.Size(32, 16)
		Me.DetailLabel.TabIndex = 70
		Me.DetailLabel.Text = "/G"
		'
		'NameTextBox
		'
		Me.NameTextBox.Location = New System.Drawing.Point(872, 64)
		Me.NameTextBox.Name = "TextBox29"
		Me.NameTextBox.Size = New System.Drawing.Size(64, 19)
		Me.NameTextBox.TabIndex = 71
		Me.NameTextBox.Text = ""
		Me.NameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'EmailTextBox
		'
		Me.EmailTextBox.Location = New System.Drawing.Point(872, 96)
		Me.EmailTextBox.Name = "TextBox30"
		Me.EmailTextBox.Size = New System.Drawing.Size(64, 19)
		Me.EmailTextBox.TabIndex = 71
		Me.EmailTextBox.Text = ""
		Me.EmailTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'EmailLabel
		'
		Me.EmailLabel.Location = New System.Drawing.Point(832, 72)
		Me.EmailLabel.Name = "Label19"
		Me.EmailLabel.Size = New System.Drawing.Size(40, 16)
		Me.EmailLabel.TabIndex = 70
		Me.EmailLabel.Text = "Player"
		'
		'NameLabel
		'
		Me.NameLabel.Location = New System.Drawing.Point(824, 104)
		Me.NameLabel.Name = "Label20"
		Me.NameLabel.Size = New System.Drawing.Size(48, 16)
		Me.NameLabel.TabIndex = 72
		Me.NameLabel.Text = "勝男くん"
		'
		'PhoneLabel
		'
		Me.PhoneLabel.Location = New System.Drawing.Point(944, 104)
		Me.PhoneLabel.Name = "Label21"
		Me.PhoneLabel.Size = New System.Drawing.Size(27, 16)
		Me.PhoneLabel.TabIndex = 72
		Me.PhoneLabel.Text = "枚"
		'
		'AddressLabel
		'
		Me.AddressLabel.Location = New System.Drawing.Point(944, 72)
		Me.AddressLabel.Name = "Label22"
		Me.AddressLabel.Size = New System.Drawing.Size(26, 16)
		Me.AddressLabel.TabIndex = 72
		Me.AddressLabel.Text = "枚"
		'
		'LoopButton
		'
		Me.LoopButton.Location = New System.Drawing.Point(824, 160)
		Me.LoopButton.Name = "Button21"
		Me.LoopButton.Size = New System.Drawing.Size(144, 23)
		Me.LoopButton.TabIndex = 73
		Me.LoopButton.Text = "1000回ループ"
		'
		'PhoneTextBox
		'
		Me.PhoneTextBox.Location = New System.Drawing.Point(24, 38)
		Me.PhoneTextBox.Name = "TextBox31"
		Me.PhoneTextBox.Size = New System.Drawing.Size(32, 19)
		Me.PhoneTextBox.TabIndex = 74
		Me.PhoneTextBox.Text = ""
		Me.PhoneTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'AddressTextBox
		'
		Me.AddressTextBox.Location = New System.Drawing.Point(24, 64)
		Me.AddressTextBox.Name = "TextBox32"
		Me.AddressTextBox.Size = New System.Drawing.Size(32, 19)
		Me.AddressTextBox.TabIndex = 74
		Me.AddressTextBox.Text = ""
		Me.AddressTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ContactGroupBox
		'
		Me.ContactGroupBox.Controls.Add(Me.FirstNameTextBox)
		Me.ContactGroupBox.Controls.Add(Me.LastNameTextBox)
		Me.ContactGroupBox.Controls.Add(Me.MiddleNameTextBox)
		Me.ContactGroupBox.Controls.Add(Me.SuffixTextBox)
		Me.ContactGroupBox.Controls.Add(Me.PrefixTextBox)
		Me.ContactGroupBox.Controls.Add(Me.BirthdayTextBox)
		Me.ContactGroupBox.Controls.Add(Me.NotesTextBox)
		Me.ContactGroupBox.Controls.Add(Me.CompanyTextBox)
		Me.ContactGroupBox.Controls.Add(Me.TitleTextBox)
		Me.ContactGroupBox.Controls.Add(Me.FaxTextBox)
		Me.ContactGroupBox.Controls.Add(Me.MobileTextBox)
		Me.ContactGroupBox.Controls.Add(Me.WebsiteTextBox)
		Me.ContactGroupBox.Controls.Add(Me.StateTextBox)
		Me.ContactGroupBox.Controls.Add(Me.CountryTextBox)
		Me.ContactGroupBox.Controls.Add(Me.ZipTextBox)
		Me.ContactGroupBox.Controls.Add(Me.CityTextBox)
		Me.ContactGroupBox.Controls.Add(Me.PhoneTextBox)
		Me.ContactGroupBox.Controls.Add(Me.AddressTextBox)
		Me.ContactGroupBox.Controls.Add(Me.NotesLabel)
		Me.ContactGroupBox.Controls.Add(Me.CompanyLabel)
		Me.ContactGroupBox.Controls.Add(Me.StateLabel)
		Me.ContactGroupBox.Controls.Add(Me.ZipLabel)
		Me.ContactGroupBox.Controls.Add(Me.CityLabel)
		Me.ContactGroupBox.Controls.Add(Me.CountryLabel)
		Me.ContactGroupBox.Controls.Add(Me.BirthdayLabel)
		Me.ContactGroupBox.Location = New System.Drawing.Point(192, 248)
		Me.ContactGroupBox.Name = "GroupBox5"
		Me.ContactGroupBox.Size = New System.Drawing.Size(152, 200)
		Me.ContactGroupBox.TabIndex = 75
		Me.ContactGroupBox.TabStop = False
		Me.ContactGroupBox.Text = "設定確率 (10000Gまで)"
		'
		'FirstNameTextBox
		'
		Me.FirstNameTextBox.Location = New System.Drawing.Point(104, 164)
		Me.FirstNameTextBox.Name = "TextBox43"
		Me.FirstNameTextBox.Size = New System.Drawing.Size(32, 19)
		Me.FirstNameTextBox.TabIndex = 94
		Me.FirstNameTextBox.Text = ""
		Me.FirstNameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'LastNameTextBox
		'
		Me.LastNameTextBox.Location = New System.Drawing.Point(104, 138)
		Me.LastNameTextBox.Name = "TextBox44"
		Me.LastNameTextBox.Size = New System.Drawing.Size(32, 19)
		Me.LastNameTextBox.TabIndex = 93
		Me.LastNameTextBox.Text = ""
		Me.LastNameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'MiddleNameTextBox
		'
		Me.MiddleNameTextBox.Location = New System.Drawing.Point(104, 113)
		Me.MiddleNameTextBox.Name = "TextBox45"
		Me.MiddleNameTextBox.Size = New System.Drawing.Size(32, 19)
		Me.MiddleNameTextBox.TabIndex = 92
		Me.MiddleNameTextBox.Text = ""
		Me.MiddleNameTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'SuffixTextBox
		'
		Me.SuffixTextBox.Location = New System.Drawing.Point(104, 88)
		Me.SuffixTextBox.Name = "TextBox46"
		Me.SuffixTextBox.Size = New System.Drawing.Size(32, 19)
		Me.SuffixTextBox.TabIndex = 91
		Me.SuffixTextBox.Text = ""
		Me.SuffixTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'PrefixTextBox
		'
		Me.PrefixTextBox.Location = New System.Drawing.Point(104, 64)
		Me.PrefixTextBox.Name = "TextBox47"
		Me.PrefixTextBox.Size = New System.Drawing.Size(32, 19)
		Me.PrefixTextBox.TabIndex = 89
		Me.PrefixTextBox.Text = ""
		Me.PrefixTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'BirthdayTextBox
		'
		Me.BirthdayTextBox.Location = New System.Drawing.Point(104, 38)
		Me.BirthdayTextBox.Name = "TextBox48"
		Me.BirthdayTextBox.Size = New System.Drawing.Size(32, 19)
		Me.BirthdayTextBox.TabIndex = 90
		Me.BirthdayTextBox.Text = ""
		Me.BirthdayTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'NotesTextBox
		'
		Me.NotesTextBox.Location = New System.Drawing.Point(64, 164)
		Me.NotesTextBox.Name = "TextBox37"
		Me.NotesTextBox.Size = New System.Drawing.Size(32, 19)
		Me.NotesTextBox.TabIndex = 88
		Me.NotesTextBox.Text = ""
		Me.NotesTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'CompanyTextBox
		'
		Me.CompanyTextBox.Location = New System.Drawing.Point(64, 138)
		Me.CompanyTextBox.Name = "TextBox38"
		Me.CompanyTextBox.Size = New System.Drawing.Size(32, 19)
		Me.CompanyTextBox.TabIndex = 87
		Me.CompanyTextBox.Text = ""
		Me.CompanyTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TitleTextBox
		'
		Me.TitleTextBox.Location = New System.Drawing.Point(64, 113)
		Me.TitleTextBox.Name = "TextBox39"
		Me.TitleTextBox.Size = New System.Drawing.Size(32, 19)
		Me.TitleTextBox.TabIndex = 86
		Me.TitleTextBox.Text = ""
		Me.TitleTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'FaxTextBox
		'
		Me.FaxTextBox.Location = New System.Drawing.Point(64, 88)
		Me.FaxTextBox.Name = "TextBox40"
		Me.FaxTextBox.Size = New System.Drawing.Size(32, 19)
		Me.FaxTextBox.TabIndex = 85
		Me.FaxTextBox.Text = ""
		Me.FaxTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'MobileTextBox
		'
		Me.MobileTextBox.Location = New System.Drawing.Point(64, 64)
		Me.MobileTextBox.Name = "TextBox41"
		Me.MobileTextBox.Size = New System.Drawing.Size(32, 19)
		Me.MobileTextBox.TabIndex = 83
		Me.MobileTextBox.Text = ""
		Me.MobileTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'WebsiteTextBox
		'
		Me.WebsiteTextBox.Location = New System.Drawing.Point(64, 38)
		Me.WebsiteTextBox.Name = "TextBox42"
		Me.WebsiteTextBox.Size = New System.Drawing.Size(32, 19)
		Me.WebsiteTextBox.TabIndex = 84
		Me.WebsiteTextBox.Text = ""
		Me.WebsiteTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'StateTextBox
		'
		Me.StateTextBox.Location = New System.Drawing.Point(24, 164)
		Me.StateTextBox.Name = "TextBox36"
		Me.StateTextBox.Size = New System.Drawing.Size(32, 19)
		Me.StateTextBox.TabIndex = 78
		Me.StateTextBox.Text = ""
		Me.StateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'CountryTextBox
		'
		Me.CountryTextBox.Location = New System.Drawing.Point(24, 138)
		Me.CountryTextBox.Name = "TextBox35"
		Me.CountryTextBox.Size = New System.Drawing.Size(32, 19)
		Me.CountryTextBox.TabIndex = 77
		Me.CountryTextBox.Text = ""
		Me.CountryTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ZipTextBox
		'
		Me.ZipTextBox.Location = New System.Drawing.Point(24, 113)
		Me.ZipTextBox.Name = "TextBox34"
		Me.ZipTextBox.Size = New System.Drawing.Size(32, 19)
		Me.ZipTextBox.TabIndex = 76
		Me.ZipTextBox.Text = ""
		Me.ZipTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'CityTextBox
		'
		Me.CityTextBox.Location = New System.Drawing.Point(24, 88)
		Me.CityTextBox.Name = "TextBox33"
		Me.CityTextBox.Size = New System.Drawing.Size(32, 19)
		Me.CityTextBox.TabIndex = 75
		Me.CityTextBox.Text = ""
		Me.CityTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'NotesLabel
		'
		Me.NotesLabel.Location = New System.Drawing.Point(8, 170)
		Me.NotesLabel.Name = "Label28"
		Me.NotesLabel.Size = New System.Drawing.Size(24, 16)
		Me.NotesLabel.TabIndex = 82
		Me.NotesLabel.Text = "６"
		'
		'CompanyLabel
		'
		Me.CompanyLabel.Location = New System.Drawing.Point(8, 143)
		Me.CompanyLabel.Name = "Label27"
		Me.CompanyLabel.Size = New System.Drawing.Size(24, 16)
		Me.CompanyLabel.TabIndex = 81
		Me.CompanyLabel.Text = "５"
		'
		'StateLabel
		'
		Me.StateLabel.Location = New System.Drawing.Point(8, 118)
		Me.StateLabel.Name = "Label26"
		Me.StateLabel.Size = New System.Drawing.Size(24, 16)
		Me.StateLabel.TabIndex = 80
		Me.StateLabel.Text = "４"
		'
		'ZipLabel
		'
		Me.ZipLabel.Location = New System.Drawing.Point(8, 70)
		Me.ZipLabel.Name = "Label24"
		Me.ZipLabel.Size = New System.Drawing.Size(24, 16)
		Me.ZipLabel.TabIndex = 79
		Me.ZipLabel.Text = "２"
		'
		'CityLabel
		'
		Me.CityLabel.Location = New System.Drawing.Point(8, 43)
		Me.CityLabel.Name = "Label23"
		Me.CityLabel.Size = New System.Drawing.Size(24, 16)
		Me.CityLabel.TabIndex = 9
		Me.CityLabel.Text = "１"
		'
		'CountryLabel
		'
		Me.CountryLabel.Location = New System.Drawing.Point(8, 94)
		Me.CountryLabel.Name = "Label25"
		Me.CountryLabel.Size = New System.Drawing.Size(24, 16)
		Me.CountryLabel.TabIndex = 79
		Me.CountryLabel.Text = "３"
		'
		'BirthdayLabel
		'
		Me.BirthdayLabel.Location = New System.Drawing.Point(26, 25)
		Me.BirthdayLabel.Name = "Label29"
		Me.BirthdayLabel.Size = New System.Drawing.Size(118, 16)
		Me.BirthdayLabel.TabIndex = 82
		Me.BirthdayLabel.Text = "Bonus  Bell     S+C"
		'
		'TitleLabel
		'
		Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TitleLabel.Location = New System.Drawing.Point(32, 16)
		Me.TitleLabel.Name = "Label30"
		Me.TitleLabel.Size = New System.Drawing.Size(208, 24)
		Me.TitleLabel.TabIndex = 80
		Me.TitleLabel.Text = "スロットシミュレータ"
		'
		'FaxLabel
		'
		Me.FaxLabel.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FaxLabel.Location = New System.Drawing.Point(384, 16)
		Me.FaxLabel.Name = "Label31"
		Me.FaxLabel.Size = New System.Drawing.Size(208, 24)
		Me.FaxLabel.TabIndex = 80
		Me.FaxLabel.Text = "設定推測トレーナ"
		'
		'MobileLabel
		'
		Me.MobileLabel.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.MobileLabel.Location = New System.Drawing.Point(712, 16)
		Me.MobileLabel.Name = "Label32"
		Me.MobileLabel.Size = New System.Drawing.Size(208, 24)
		Me.MobileLabel.TabIndex = 80
		Me.MobileLabel.Text = "立ち回りシミュレータ"
		'
		'ScoreSheetButton
		'
		Me.ScoreSheetButton.Enabled = False
		Me.ScoreSheetButton.Location = New System.Drawing.Point(824, 200)
		Me.ScoreSheetButton.Name = "Button13"
		Me.ScoreSheetButton.Size = New System.Drawing.Size(144, 23)
		Me.ScoreSheetButton.TabIndex = 82
		Me.ScoreSheetButton.Text = "成績表 (20回以上)"
		'
		'MainForm
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(1016, 729)
		Me.Controls.Add(Me.ScoreSheetButton)
		Me.Controls.Add(Me.TitleLabel)
		Me.Controls.Add(Me.SummaryGroupBox)
		Me.Controls.Add(Me.ContactGroupBox)
		Me.Controls.Add(Me.LoopButton)
		Me.Controls.Add(Me.NameLabel)
		Me.Controls.Add(Me.NameTextBox)
		Me.Controls.Add(Me.DetailGrid)
		Me.Controls.Add(Me.HistoryGrid)
		Me.Controls.Add(Me.HallResetButton)
		Me.Controls.Add(Me.HallBet1000Button)
		Me.Controls.Add(Me.HallBet500Button)
		Me.Controls.Add(Me.HallBet100Button)
		Me.Controls.Add(Me.HallStartButton)
		Me.Controls.Add(Me.EnableCheckBox)
		Me.Controls.Add(Me.ResultsLabel)
		Me.Controls.Add(Me.ResultsGrid)
		Me.Controls.Add(Me.OptionsGroupBox)
		Me.Controls.Add(Me.SummaryTextBox)
		Me.Controls.Add(Me.DetailsGroupBox)
		Me.Controls.Add(Me.FilterGroupBox)
		Me.Controls.Add(Me.SearchTextBox)
		Me.Controls.Add(Me.TrainerResetButton)
		Me.Controls.Add(Me.TrainerBet1000Button)
		Me.Controls.Add(Me.TrainerBet500Button)
		Me.Controls.Add(Me.TrainerBet100Button)
		Me.Controls.Add(Me.NextGameButton)
		Me.Controls.Add(Me.TextBox25)
		Me.Controls.Add(Me.TextBox11)
		Me.Controls.Add(Me.ComboBox1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.StatusLabel)
		Me.Controls.Add(Me.FilterLabel)
		Me.Controls.Add(Me.SummaryLabel)
		Me.Controls.Add(Me.NextMachineButton)
		Me.Controls.Add(Me.DetailLabel)
		Me.Controls.Add(Me.EmailTextBox)
		Me.Controls.Add(Me.EmailLabel)
		Me.Controls.Add(Me.PhoneLabel)
		Me.Controls.Add(Me.AddressLabel)
		Me.Controls.Add(Me.FaxLabel)
		Me.Controls.Add(Me.MobileLabel)
		Me.Menu = Me.MainMenuBar
		Me.Name = "Eva"
		Me.Text = "設定判別トレーナー Gets6"
		Me.FilterGroupBox.ResumeLayout(False)
		Me.DetailsGroupBox.ResumeLayout(False)
		Me.SummaryGroupBox.ResumeLayout(False)
		Me.OptionsGroupBox.ResumeLayout(False)
		CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ContactGroupBox.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
