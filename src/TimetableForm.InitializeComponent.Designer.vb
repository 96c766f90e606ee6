Option Strict Off
Option Explicit On
Partial Class TimetableForm
#Region "Windows Form Designer generated code "
    ' The window's controls. The field declarations are spread over the other TimetableForm files;
    ' the fields below are the ones only Handles clauses name.
    Friend WithEvents SchedulePanel As System.Windows.Forms.Panel
    Friend WithEvents LoadTrigger As System.Windows.Forms.Panel
    Friend WithEvents AddBranchButton As System.Windows.Forms.Button
    Friend WithEvents UpdateBranchButton As System.Windows.Forms.Button
    Friend WithEvents DeleteBranchButton As System.Windows.Forms.Button
    Friend WithEvents DeleteBranchesButton As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents SaveTeacherButton As System.Windows.Forms.Button
    Friend WithEvents UpdateTeacherButton As System.Windows.Forms.Button
    Friend WithEvents DeleteTeacherButton As System.Windows.Forms.Button
    Friend WithEvents aip As System.Windows.Forms.Button
    Friend WithEvents SaveCourseButton As System.Windows.Forms.Button
    Friend WithEvents aeu As System.Windows.Forms.Button
    Friend WithEvents DeleteCoursesButton As System.Windows.Forms.Button
    Friend WithEvents anc As System.Windows.Forms.Panel
    Friend WithEvents apl As System.Windows.Forms.Button
    Friend WithEvents apm As System.Windows.Forms.Button
    Friend WithEvents apn As System.Windows.Forms.Button
    Friend WithEvents apo As System.Windows.Forms.Button
    Friend WithEvents app As System.Windows.Forms.Button
    Friend WithEvents apq As System.Windows.Forms.Button
    Friend WithEvents apr As System.Windows.Forms.Button
    Friend WithEvents aps As System.Windows.Forms.Button
    Friend WithEvents aqx As System.Windows.Forms.Button
    Friend WithEvents apu As System.Windows.Forms.Button
    Friend WithEvents apv As System.Windows.Forms.Button
    Friend WithEvents apw As System.Windows.Forms.Button
    Friend WithEvents apx As System.Windows.Forms.Button
    Friend WithEvents BranchReportButton As System.Windows.Forms.Button
    Friend WithEvents agv As System.Windows.Forms.Panel
    Friend WithEvents SlotToggleButton As System.Windows.Forms.Button
    Friend WithEvents aqe As System.Windows.Forms.Button
    Friend WithEvents aqf As System.Windows.Forms.Button
    Friend WithEvents PeriodButton3 As System.Windows.Forms.Button
    Friend WithEvents PeriodButton4 As System.Windows.Forms.Button
    Friend WithEvents PeriodButton5 As System.Windows.Forms.Button
    Friend WithEvents PeriodButton6 As System.Windows.Forms.Button
    Friend WithEvents PeriodButton7 As System.Windows.Forms.Button
    Friend WithEvents PeriodButton8 As System.Windows.Forms.Button
    Friend WithEvents PeriodButton9 As System.Windows.Forms.Button
    Friend WithEvents apz As System.Windows.Forms.Button
    Friend WithEvents aqa As System.Windows.Forms.Button
    Friend WithEvents aqb As System.Windows.Forms.Button
    Friend WithEvents aqc As System.Windows.Forms.Button
    Friend WithEvents agc As System.Windows.Forms.Button
    Friend WithEvents AssignTeacherButton As System.Windows.Forms.Button
    Friend WithEvents agb As System.Windows.Forms.Button
    Friend WithEvents ProgressButton As System.Windows.Forms.Button
    Friend WithEvents TeachersReportButton As System.Windows.Forms.Button
    Friend WithEvents BranchesReportButton As System.Windows.Forms.Button
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents SpanControl As System.Windows.Forms.Button
    Friend WithEvents dn As System.Windows.Forms.Button
    Friend WithEvents df As System.Windows.Forms.Button
    Friend WithEvents SendCommentButton As System.Windows.Forms.Button
    Friend WithEvents HelpLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents alq As System.Windows.Forms.Button
    Friend WithEvents TeacherListMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ajs As System.Windows.Forms.Button
    Friend WithEvents adb As System.Windows.Forms.TextBox
    Friend WithEvents adc As System.Windows.Forms.TextBox
    Friend WithEvents add As System.Windows.Forms.TextBox
    Friend WithEvents afa As System.Windows.Forms.ComboBox
    Friend WithEvents ako As System.Windows.Forms.ComboBox
    Friend WithEvents FilterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents alx As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Components = New System.ComponentModel.Container()
        Me.SlotButtons = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.Components)
        Me.ButtonGroup = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.Components)
        Me.ClassPeriodCombos = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.Components)
        Me.CategorySelectors = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.Components)
        Me.Grade3Days = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.Components)
        Me.Grade4Days = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.Components)
        Me.DistributionTimer = New System.Windows.Forms.Timer(Me.Components)
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.MenuItem01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator02 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator03 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator04 = New System.Windows.Forms.ToolStripSeparator()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SeventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TeacherListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SizeColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.DateColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.FirstColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SecondColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ThirdColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.FourthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.HistoryDateColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.HistoryNameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.HistoryStatusColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.HistoryNoteColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.TwelfthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ThirteenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.FourteenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.FifteenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SixteenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SeventeenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.EighteenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderOne = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderTwo = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderThree = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderFour = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderFive = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderSix = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderSeven = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderEight = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderNine = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderTen = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderEleven = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeaderTwelve = New System.Windows.Forms.ColumnHeader()
        Me.FifthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SixthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SeventhColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.EighthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.NinthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.TenthColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.EleventhColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.FirstTab = New System.Windows.Forms.TabPage()
        Me.SecondTab = New System.Windows.Forms.TabPage()
        Me.ThirdTab = New System.Windows.Forms.TabPage()
        Me.FourthTab = New System.Windows.Forms.TabPage()
        Me.FifthTab = New System.Windows.Forms.TabPage()
        Me.SixthTab = New System.Windows.Forms.TabPage()
        Me.SeventhTab = New System.Windows.Forms.TabPage()
        Me.EighthTab = New System.Windows.Forms.TabPage()
        Me.NinthTab = New System.Windows.Forms.TabPage()
        Me.TenthTab = New System.Windows.Forms.TabPage()
        Me.EleventhTab = New System.Windows.Forms.TabPage()
        Me.TwelfthTab = New System.Windows.Forms.TabPage()
        Me.ThirteenthTab = New System.Windows.Forms.TabPage()
        Me.FourteenthTab = New System.Windows.Forms.TabPage()
        Me.OverrideCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionsPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.BranchColumnRadio = New System.Windows.Forms.RadioButton()
        Me.ByTeacherRadio = New System.Windows.Forms.RadioButton()
        Me.FilterCombo = New System.Windows.Forms.ComboBox()
        Me.BranchFilterComboBox = New System.Windows.Forms.ComboBox()
        Me.IncludeTeachersCheckBox = New System.Windows.Forms.CheckBox()
        Me.BranchesCheckBox = New System.Windows.Forms.CheckBox()
        Me.ButtonFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.SchedulePanel = New System.Windows.Forms.Panel()
        Me.ScheduleGrid = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.FifthGroupBox = New System.Windows.Forms.GroupBox()
        Me.ProvinceBox = New System.Windows.Forms.TextBox()
        Me.AddTextBox = New System.Windows.Forms.TextBox()
        Me.SchoolBox = New System.Windows.Forms.TextBox()
        Me.TeacherNameBox = New System.Windows.Forms.TextBox()
        Me.DetailBox = New System.Windows.Forms.TextBox()
        Me.ExtraTextBox = New System.Windows.Forms.TextBox()
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.SelectionBox = New System.Windows.Forms.ComboBox()
        Me.ClassListBox = New System.Windows.Forms.ListBox()
        Me.ActionButton032 = New System.Windows.Forms.Button()
        Me.ActionButton042 = New System.Windows.Forms.Button()
        Me.LoadTrigger = New System.Windows.Forms.Panel()
        Me.FieldLabel01 = New System.Windows.Forms.Label()
        Me.EntryMask01 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask20 = New System.Windows.Forms.MaskedTextBox()
        Me.FieldLabel02 = New System.Windows.Forms.Label()
        Me.EntryMask02 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask03 = New System.Windows.Forms.MaskedTextBox()
        Me.FieldLabel03 = New System.Windows.Forms.Label()
        Me.EntryMask04 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask05 = New System.Windows.Forms.MaskedTextBox()
        Me.FieldLabel04 = New System.Windows.Forms.Label()
        Me.EntryMask06 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask07 = New System.Windows.Forms.MaskedTextBox()
        Me.FieldLabel05 = New System.Windows.Forms.Label()
        Me.EntryMask08 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask09 = New System.Windows.Forms.MaskedTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.EntryMask10 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask11 = New System.Windows.Forms.MaskedTextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.EntryMask12 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask13 = New System.Windows.Forms.MaskedTextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.EntryMask14 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask15 = New System.Windows.Forms.MaskedTextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.EntryMask16 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask17 = New System.Windows.Forms.MaskedTextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.EntryMask18 = New System.Windows.Forms.MaskedTextBox()
        Me.EntryMask19 = New System.Windows.Forms.MaskedTextBox()
        Me.HelpLabel = New System.Windows.Forms.Label()
        Me.FileListView = New System.Windows.Forms.ListView()
        Me.ContactGroup = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BranchCodeBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BranchNameBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BranchComboBox = New System.Windows.Forms.ComboBox()
        Me.AreaBox = New System.Windows.Forms.ComboBox()
        Me.AddBranchButton = New System.Windows.Forms.Button()
        Me.UpdateBranchButton = New System.Windows.Forms.Button()
        Me.DeleteBranchButton = New System.Windows.Forms.Button()
        Me.DeleteBranchesButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.BranchListView = New System.Windows.Forms.ListView()
        Me.AssignmentListView = New System.Windows.Forms.ListView()
        Me.AddressGroup = New System.Windows.Forms.GroupBox()
        Me.InfoLabel11 = New System.Windows.Forms.Label()
        Me.FullNameBox = New System.Windows.Forms.TextBox()
        Me.InfoLabel12 = New System.Windows.Forms.Label()
        Me.ClassNameBox = New System.Windows.Forms.TextBox()
        Me.NoteLabel3 = New System.Windows.Forms.Label()
        Me.AreaCombo = New System.Windows.Forms.ComboBox()
        Me.ValueLabel2 = New System.Windows.Forms.Label()
        Me.MaxCourseCombo = New System.Windows.Forms.ComboBox()
        Me.SaveTeacherButton = New System.Windows.Forms.Button()
        Me.UpdateTeacherButton = New System.Windows.Forms.Button()
        Me.DeleteTeacherButton = New System.Windows.Forms.Button()
        Me.ApplyButton3 = New System.Windows.Forms.Button()
        Me.aip = New System.Windows.Forms.Button()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.ItemList = New System.Windows.Forms.ListBox()
        Me.ResultsListView = New System.Windows.Forms.ListView()
        Me.PaymentGroup = New System.Windows.Forms.GroupBox()
        Me.CourseCode = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CourseName = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CourseBox = New System.Windows.Forms.TextBox()
        Me.ActionsGroup = New System.Windows.Forms.GroupBox()
        Me.ClassWeeklyHoursCombo = New System.Windows.Forms.ComboBox()
        Me.ExtraValue1 = New System.Windows.Forms.TextBox()
        Me.ClassScheduleSummaryBox = New System.Windows.Forms.TextBox()
        Me.StyleCombo = New System.Windows.Forms.ComboBox()
        Me.KindCombo = New System.Windows.Forms.ComboBox()
        Me.OriginCombo = New System.Windows.Forms.ComboBox()
        Me.BucketCombo = New System.Windows.Forms.ComboBox()
        Me.ViewCombo = New System.Windows.Forms.ComboBox()
        Me.GradeCombo = New System.Windows.Forms.ComboBox()
        Me.SizeCombo = New System.Windows.Forms.ComboBox()
        Me.Grade2Group = New System.Windows.Forms.GroupBox()
        Me.ClassCountComboBox = New System.Windows.Forms.ComboBox()
        Me.ElectiveHours = New System.Windows.Forms.TextBox()
        Me.Group1SummaryBox = New System.Windows.Forms.TextBox()
        Me.ScopeCombo = New System.Windows.Forms.ComboBox()
        Me.RankCombo = New System.Windows.Forms.ComboBox()
        Me.WeightCombo = New System.Windows.Forms.ComboBox()
        Me.UnitCombo = New System.Windows.Forms.ComboBox()
        Me.RateCombo = New System.Windows.Forms.ComboBox()
        Me.BasisCombo = New System.Windows.Forms.ComboBox()
        Me.MethodCombo = New System.Windows.Forms.ComboBox()
        Me.Grade3Group = New System.Windows.Forms.GroupBox()
        Me.ClassComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ActivityHours = New System.Windows.Forms.TextBox()
        Me.Group2SummaryBox = New System.Windows.Forms.TextBox()
        Me.CurrencyCombo = New System.Windows.Forms.ComboBox()
        Me.PeriodCombo = New System.Windows.Forms.ComboBox()
        Me.TermCombo = New System.Windows.Forms.ComboBox()
        Me.ChannelCombo = New System.Windows.Forms.ComboBox()
        Me.SourceCombo = New System.Windows.Forms.ComboBox()
        Me.TargetCombo = New System.Windows.Forms.ComboBox()
        Me.FormatCombo = New System.Windows.Forms.ComboBox()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.ClassCombo = New System.Windows.Forms.ComboBox()
        Me.ExtraValue4 = New System.Windows.Forms.TextBox()
        Me.CodeTextBox2 = New System.Windows.Forms.TextBox()
        Me.TypeCombo = New System.Windows.Forms.ComboBox()
        Me.ModeCombo = New System.Windows.Forms.ComboBox()
        Me.RegionCombo = New System.Windows.Forms.ComboBox()
        Me.StatusCombo = New System.Windows.Forms.ComboBox()
        Me.LevelCombo = New System.Windows.Forms.ComboBox()
        Me.GroupCombo2 = New System.Windows.Forms.ComboBox()
        Me.OwnerCombo = New System.Windows.Forms.ComboBox()
        Me.SaveCourseButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.aeu = New System.Windows.Forms.Button()
        Me.ApplyButton4 = New System.Windows.Forms.Button()
        Me.DeleteCoursesButton = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AssignmentList2 = New System.Windows.Forms.ListView()
        Me.TeacherComboBox = New System.Windows.Forms.ComboBox()
        Me.OptionCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CountStatusLabel = New System.Windows.Forms.Label()
        Me.anc = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.apl = New System.Windows.Forms.Button()
        Me.apm = New System.Windows.Forms.Button()
        Me.apn = New System.Windows.Forms.Button()
        Me.apo = New System.Windows.Forms.Button()
        Me.app = New System.Windows.Forms.Button()
        Me.apq = New System.Windows.Forms.Button()
        Me.apr = New System.Windows.Forms.Button()
        Me.aps = New System.Windows.Forms.Button()
        Me.aqx = New System.Windows.Forms.Button()
        Me.apu = New System.Windows.Forms.Button()
        Me.apv = New System.Windows.Forms.Button()
        Me.apw = New System.Windows.Forms.Button()
        Me.apx = New System.Windows.Forms.Button()
        Me.BranchComboBox2 = New System.Windows.Forms.ComboBox()
        Me.OptionCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.BranchReportButton = New System.Windows.Forms.Button()
        Me.agv = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SlotToggleButton = New System.Windows.Forms.Button()
        Me.aqe = New System.Windows.Forms.Button()
        Me.aqf = New System.Windows.Forms.Button()
        Me.PeriodButton3 = New System.Windows.Forms.Button()
        Me.PeriodButton4 = New System.Windows.Forms.Button()
        Me.PeriodButton5 = New System.Windows.Forms.Button()
        Me.PeriodButton6 = New System.Windows.Forms.Button()
        Me.PeriodButton7 = New System.Windows.Forms.Button()
        Me.PeriodButton8 = New System.Windows.Forms.Button()
        Me.PeriodButton9 = New System.Windows.Forms.Button()
        Me.apz = New System.Windows.Forms.Button()
        Me.aqa = New System.Windows.Forms.Button()
        Me.aqb = New System.Windows.Forms.Button()
        Me.aqc = New System.Windows.Forms.Button()
        Me.FourthGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ClassComboBox = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CourseComboBox = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.SlotList = New System.Windows.Forms.ListView()
        Me.agc = New System.Windows.Forms.Button()
        Me.AssignTeacherButton = New System.Windows.Forms.Button()
        Me.agb = New System.Windows.Forms.Button()
        Me.ProgressButton = New System.Windows.Forms.Button()
        Me.AssignmentTotalLabel = New System.Windows.Forms.Label()
        Me.AssignedCountLabel = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.AssignmentList = New System.Windows.Forms.ListView()
        Me.TeachersReportButton = New System.Windows.Forms.Button()
        Me.BranchesReportButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.GroupLabelOne = New System.Windows.Forms.Label()
        Me.CurrentPasswordBox = New System.Windows.Forms.TextBox()
        Me.GroupLabelTwo = New System.Windows.Forms.Label()
        Me.NameTextBox2 = New System.Windows.Forms.TextBox()
        Me.GroupLabelThree = New System.Windows.Forms.Label()
        Me.CodeTextBox = New System.Windows.Forms.TextBox()
        Me.ErrorList = New System.Windows.Forms.ListBox()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.AssignmentProgress = New System.Windows.Forms.ProgressBar()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.InfoLabel1 = New System.Windows.Forms.Label()
        Me.AttemptsLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ElapsedTimeLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.PendingCountLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.CheckConflictsCheckBox = New System.Windows.Forms.CheckBox()
        Me.OneCoursePerDayCheckBox = New System.Windows.Forms.CheckBox()
        Me.KeepBlocksWithinDayCheckBox = New System.Windows.Forms.CheckBox()
        Me.OptionCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.InputTextBox1 = New System.Windows.Forms.TextBox()
        Me.InputTextBox2 = New System.Windows.Forms.TextBox()
        Me.InputTextBox3 = New System.Windows.Forms.TextBox()
        Me.InputTextBox4 = New System.Windows.Forms.TextBox()
        Me.InputTextBox5 = New System.Windows.Forms.TextBox()
        Me.InputTextBox6 = New System.Windows.Forms.TextBox()
        Me.InputTextBox7 = New System.Windows.Forms.TextBox()
        Me.InputTextBox8 = New System.Windows.Forms.TextBox()
        Me.InputTextBox9 = New System.Windows.Forms.TextBox()
        Me.SpanControl = New System.Windows.Forms.Button()
        Me.dn = New System.Windows.Forms.Button()
        Me.df = New System.Windows.Forms.Button()
        Me.CommenterNameBox = New System.Windows.Forms.TextBox()
        Me.CommenterSurnameBox = New System.Windows.Forms.TextBox()
        Me.CommenterTitleBox = New System.Windows.Forms.TextBox()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.SendCommentButton = New System.Windows.Forms.Button()
        Me.CommentBrowser = New System.Windows.Forms.WebBrowser()
        Me.FirstVideoLink = New System.Windows.Forms.LinkLabel()
        Me.ContactLink = New System.Windows.Forms.LinkLabel()
        Me.HelpLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.alq = New System.Windows.Forms.Button()
        Me.alx = New System.Windows.Forms.Button()
        Me.PreviewBrowser = New System.Windows.Forms.WebBrowser()
        Me.FormBrowser = New System.Windows.Forms.WebBrowser()
        CType(Me.SlotButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClassPeriodCombos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CategorySelectors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grade3Days, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grade4Days, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.FirstTab.SuspendLayout()
        Me.SecondTab.SuspendLayout()
        Me.ThirdTab.SuspendLayout()
        Me.FourthTab.SuspendLayout()
        Me.FifthTab.SuspendLayout()
        Me.SixthTab.SuspendLayout()
        Me.SeventhTab.SuspendLayout()
        Me.EighthTab.SuspendLayout()
        Me.NinthTab.SuspendLayout()
        Me.TenthTab.SuspendLayout()
        Me.EleventhTab.SuspendLayout()
        Me.TwelfthTab.SuspendLayout()
        Me.ThirteenthTab.SuspendLayout()
        Me.FourteenthTab.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.SchedulePanel.SuspendLayout()
        Me.FifthGroupBox.SuspendLayout()
        Me.LoadTrigger.SuspendLayout()
        Me.ContactGroup.SuspendLayout()
        Me.AddressGroup.SuspendLayout()
        Me.PaymentGroup.SuspendLayout()
        Me.ActionsGroup.SuspendLayout()
        Me.Grade2Group.SuspendLayout()
        Me.Grade3Group.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.anc.SuspendLayout()
        Me.agv.SuspendLayout()
        Me.FourthGroupBox.SuspendLayout()
        Me.InfoPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem01, Me.TeacherListMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(1000, 24)
        Me.MainMenu.TabIndex = 1
        '
        'MenuItem01
        '
        Me.MenuItem01.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem02, Me.MenuItem03, Me.MenuItem04, Me.MenuItem05, Me.MenuItem06, Me.MenuSeparator01, Me.MenuItem07, Me.MenuSeparator02, Me.MenuItem08, Me.MenuItem09, Me.MenuItem10, Me.MenuSeparator03, Me.MenuItem11, Me.MenuSeparator04, Me.FirstMenuItem, Me.FirstSeparator, Me.SecondMenuItem, Me.ThirdMenuItem, Me.FourthMenuItem, Me.SecondSeparator, Me.FifthMenuItem, Me.SixthMenuItem, Me.ThirdSeparator, Me.SeventhMenuItem})
        Me.MenuItem01.Name = "MenuItem01"
        Me.MenuItem01.Text = "Dosya"
        '
        'MenuItem02
        '
        Me.MenuItem02.Name = "MenuItem02"
        Me.MenuItem02.Text = "Aç"
        '
        'MenuItem03
        '
        Me.MenuItem03.Name = "MenuItem03"
        Me.MenuItem03.Text = "Dağıtım Öncesi Rapor"
        '
        'MenuItem04
        '
        Me.MenuItem04.Name = "MenuItem04"
        Me.MenuItem04.Text = "Dağıtım Sonrası Rapor"
        '
        'MenuItem05
        '
        Me.MenuItem05.Name = "MenuItem05"
        Me.MenuItem05.Text = "Öğretmen Kartı"
        '
        'MenuItem06
        '
        Me.MenuItem06.Name = "MenuItem06"
        Me.MenuItem06.Text = "Gün-Saat Çizelgesi"
        '
        'MenuSeparator01
        '
        Me.MenuSeparator01.Name = "MenuSeparator01"
        '
        'MenuItem07
        '
        Me.MenuItem07.Name = "MenuItem07"
        Me.MenuItem07.Text = "Ders Ata"
        '
        'MenuSeparator02
        '
        Me.MenuSeparator02.Name = "MenuSeparator02"
        '
        'MenuItem08
        '
        Me.MenuItem08.Name = "MenuItem08"
        Me.MenuItem08.Text = "Dil Seçimi"
        '
        'MenuItem09
        '
        Me.MenuItem09.Name = "MenuItem09"
        Me.MenuItem09.Text = "MenuItem09"
        '
        'MenuItem10
        '
        Me.MenuItem10.Name = "MenuItem10"
        Me.MenuItem10.Text = "MenuItem10"
        '
        'MenuSeparator03
        '
        Me.MenuSeparator03.Name = "MenuSeparator03"
        '
        'MenuItem11
        '
        Me.MenuItem11.Name = "MenuItem11"
        Me.MenuItem11.Text = "MenuItem11"
        '
        'MenuSeparator04
        '
        Me.MenuSeparator04.Name = "MenuSeparator04"
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = "FirstMenuItem"
        Me.FirstMenuItem.Text = "FirstMenuItem"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "FirstSeparator"
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Name = "SecondMenuItem"
        Me.SecondMenuItem.Text = "SecondMenuItem"
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Name = "ThirdMenuItem"
        Me.ThirdMenuItem.Text = "ThirdMenuItem"
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Name = "FourthMenuItem"
        Me.FourthMenuItem.Text = "FourthMenuItem"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "SecondSeparator"
        '
        'FifthMenuItem
        '
        Me.FifthMenuItem.Name = "FifthMenuItem"
        Me.FifthMenuItem.Text = "FifthMenuItem"
        '
        'SixthMenuItem
        '
        Me.SixthMenuItem.Name = "SixthMenuItem"
        Me.SixthMenuItem.Text = "SixthMenuItem"
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "ThirdSeparator"
        '
        'SeventhMenuItem
        '
        Me.SeventhMenuItem.Name = "SeventhMenuItem"
        Me.SeventhMenuItem.Text = "SeventhMenuItem"
        '
        'TeacherListMenuItem
        '
        Me.TeacherListMenuItem.Name = "TeacherListMenuItem"
        Me.TeacherListMenuItem.Text = "Öğretmen Listesi"
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.FirstTab)
        Me.MainTabs.Controls.Add(Me.SecondTab)
        Me.MainTabs.Controls.Add(Me.ThirdTab)
        Me.MainTabs.Controls.Add(Me.FourthTab)
        Me.MainTabs.Controls.Add(Me.FifthTab)
        Me.MainTabs.Controls.Add(Me.SixthTab)
        Me.MainTabs.Controls.Add(Me.SeventhTab)
        Me.MainTabs.Controls.Add(Me.EighthTab)
        Me.MainTabs.Controls.Add(Me.NinthTab)
        Me.MainTabs.Controls.Add(Me.TenthTab)
        Me.MainTabs.Controls.Add(Me.EleventhTab)
        Me.MainTabs.Controls.Add(Me.TwelfthTab)
        Me.MainTabs.Controls.Add(Me.ThirteenthTab)
        Me.MainTabs.Controls.Add(Me.FourteenthTab)
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.Location = New System.Drawing.Point(0, 24)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(1000, 676)
        Me.MainTabs.TabIndex = 0
        '
        'FirstTab
        '
        Me.FirstTab.Controls.Add(Me.OverrideCheckBox)
        Me.FirstTab.Controls.Add(Me.OptionsPanel)
        Me.FirstTab.Controls.Add(Me.ButtonFlowPanel)
        Me.FirstTab.Controls.Add(Me.SchedulePanel)
        Me.FirstTab.Location = New System.Drawing.Point(4, 22)
        Me.FirstTab.Name = "FirstTab"
        Me.FirstTab.Size = New System.Drawing.Size(992, 650)
        Me.FirstTab.TabIndex = 0
        Me.FirstTab.Text = "Program"
        '
        'SecondTab
        '
        Me.SecondTab.Controls.Add(Me.FifthGroupBox)
        Me.SecondTab.Location = New System.Drawing.Point(4, 22)
        Me.SecondTab.Name = "SecondTab"
        Me.SecondTab.Size = New System.Drawing.Size(992, 650)
        Me.SecondTab.TabIndex = 1
        Me.SecondTab.Text = "Okul"
        '
        'ThirdTab
        '
        Me.ThirdTab.Controls.Add(Me.ContactGroup)
        Me.ThirdTab.Controls.Add(Me.Label10)
        Me.ThirdTab.Controls.Add(Me.Label1)
        Me.ThirdTab.Controls.Add(Me.Label2)
        Me.ThirdTab.Controls.Add(Me.Label3)
        Me.ThirdTab.Controls.Add(Me.Label4)
        Me.ThirdTab.Controls.Add(Me.Label5)
        Me.ThirdTab.Controls.Add(Me.Label21)
        Me.ThirdTab.Controls.Add(Me.Label29)
        Me.ThirdTab.Controls.Add(Me.Label33)
        Me.ThirdTab.Controls.Add(Me.NameTextBox)
        Me.ThirdTab.Controls.Add(Me.BranchListView)
        Me.ThirdTab.Controls.Add(Me.AssignmentListView)
        Me.ThirdTab.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTab.Name = "ThirdTab"
        Me.ThirdTab.Size = New System.Drawing.Size(992, 650)
        Me.ThirdTab.TabIndex = 2
        Me.ThirdTab.Text = "Şubeler"
        '
        'FourthTab
        '
        Me.FourthTab.Controls.Add(Me.AddressGroup)
        Me.FourthTab.Controls.Add(Me.CountLabel)
        Me.FourthTab.Controls.Add(Me.ItemList)
        Me.FourthTab.Controls.Add(Me.ResultsListView)
        Me.FourthTab.Location = New System.Drawing.Point(4, 22)
        Me.FourthTab.Name = "FourthTab"
        Me.FourthTab.Size = New System.Drawing.Size(992, 650)
        Me.FourthTab.TabIndex = 3
        Me.FourthTab.Text = "Öğretmenler"
        '
        'FifthTab
        '
        Me.FifthTab.Controls.Add(Me.PaymentGroup)
        Me.FifthTab.Controls.Add(Me.Label6)
        Me.FifthTab.Controls.Add(Me.AssignmentList2)
        Me.FifthTab.Location = New System.Drawing.Point(4, 22)
        Me.FifthTab.Name = "FifthTab"
        Me.FifthTab.Size = New System.Drawing.Size(992, 650)
        Me.FifthTab.TabIndex = 4
        Me.FifthTab.Text = "Dersler"
        '
        'SixthTab
        '
        Me.SixthTab.Controls.Add(Me.TeacherComboBox)
        Me.SixthTab.Controls.Add(Me.OptionCheckBox1)
        Me.SixthTab.Controls.Add(Me.OptionCheckBox2)
        Me.SixthTab.Controls.Add(Me.Label23)
        Me.SixthTab.Controls.Add(Me.Label22)
        Me.SixthTab.Controls.Add(Me.CountStatusLabel)
        Me.SixthTab.Controls.Add(Me.anc)
        Me.SixthTab.Location = New System.Drawing.Point(4, 22)
        Me.SixthTab.Name = "SixthTab"
        Me.SixthTab.Size = New System.Drawing.Size(992, 650)
        Me.SixthTab.TabIndex = 5
        Me.SixthTab.Text = "Öğretmen Saatleri"
        '
        'SeventhTab
        '
        Me.SeventhTab.Controls.Add(Me.BranchComboBox2)
        Me.SeventhTab.Controls.Add(Me.OptionCheckBox3)
        Me.SeventhTab.Controls.Add(Me.OptionCheckBox4)
        Me.SeventhTab.Controls.Add(Me.BranchReportButton)
        Me.SeventhTab.Controls.Add(Me.agv)
        Me.SeventhTab.Location = New System.Drawing.Point(4, 22)
        Me.SeventhTab.Name = "SeventhTab"
        Me.SeventhTab.Size = New System.Drawing.Size(992, 650)
        Me.SeventhTab.TabIndex = 6
        Me.SeventhTab.Text = "Şube Saatleri"
        '
        'EighthTab
        '
        Me.EighthTab.Controls.Add(Me.FourthGroupBox)
        Me.EighthTab.Controls.Add(Me.AssignmentTotalLabel)
        Me.EighthTab.Controls.Add(Me.AssignedCountLabel)
        Me.EighthTab.Controls.Add(Me.Label18)
        Me.EighthTab.Controls.Add(Me.AssignmentList)
        Me.EighthTab.Location = New System.Drawing.Point(4, 22)
        Me.EighthTab.Name = "EighthTab"
        Me.EighthTab.Size = New System.Drawing.Size(992, 650)
        Me.EighthTab.TabIndex = 7
        Me.EighthTab.Text = "Ders Dağılımı"
        '
        'NinthTab
        '
        Me.NinthTab.Controls.Add(Me.TeachersReportButton)
        Me.NinthTab.Controls.Add(Me.BranchesReportButton)
        Me.NinthTab.Location = New System.Drawing.Point(4, 22)
        Me.NinthTab.Name = "NinthTab"
        Me.NinthTab.Size = New System.Drawing.Size(992, 650)
        Me.NinthTab.TabIndex = 8
        Me.NinthTab.Text = "Raporlar"
        '
        'TenthTab
        '
        Me.TenthTab.Controls.Add(Me.ExportButton)
        Me.TenthTab.Location = New System.Drawing.Point(4, 22)
        Me.TenthTab.Name = "TenthTab"
        Me.TenthTab.Size = New System.Drawing.Size(992, 650)
        Me.TenthTab.TabIndex = 9
        Me.TenthTab.Text = "Dışa Aktar"
        '
        'EleventhTab
        '
        Me.EleventhTab.Controls.Add(Me.GroupLabelOne)
        Me.EleventhTab.Controls.Add(Me.CurrentPasswordBox)
        Me.EleventhTab.Controls.Add(Me.GroupLabelTwo)
        Me.EleventhTab.Controls.Add(Me.NameTextBox2)
        Me.EleventhTab.Controls.Add(Me.GroupLabelThree)
        Me.EleventhTab.Controls.Add(Me.CodeTextBox)
        Me.EleventhTab.Controls.Add(Me.ErrorList)
        Me.EleventhTab.Controls.Add(Me.CancelButton2)
        Me.EleventhTab.Location = New System.Drawing.Point(4, 22)
        Me.EleventhTab.Name = "EleventhTab"
        Me.EleventhTab.Size = New System.Drawing.Size(992, 650)
        Me.EleventhTab.TabIndex = 10
        Me.EleventhTab.Text = "Parola"
        '
        'TwelfthTab
        '
        Me.TwelfthTab.Controls.Add(Me.StartButton)
        Me.TwelfthTab.Controls.Add(Me.ActionButton)
        Me.TwelfthTab.Controls.Add(Me.AssignmentProgress)
        Me.TwelfthTab.Controls.Add(Me.InfoPanel)
        Me.TwelfthTab.Controls.Add(Me.CheckConflictsCheckBox)
        Me.TwelfthTab.Controls.Add(Me.OneCoursePerDayCheckBox)
        Me.TwelfthTab.Controls.Add(Me.KeepBlocksWithinDayCheckBox)
        Me.TwelfthTab.Controls.Add(Me.OptionCheckBox5)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox1)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox2)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox3)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox4)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox5)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox6)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox7)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox8)
        Me.TwelfthTab.Controls.Add(Me.InputTextBox9)
        Me.TwelfthTab.Controls.Add(Me.SpanControl)
        Me.TwelfthTab.Controls.Add(Me.dn)
        Me.TwelfthTab.Controls.Add(Me.df)
        Me.TwelfthTab.Location = New System.Drawing.Point(4, 22)
        Me.TwelfthTab.Name = "TwelfthTab"
        Me.TwelfthTab.Size = New System.Drawing.Size(992, 650)
        Me.TwelfthTab.TabIndex = 11
        Me.TwelfthTab.Text = "Dağıtım"
        '
        'ThirteenthTab
        '
        Me.ThirteenthTab.Controls.Add(Me.CommenterNameBox)
        Me.ThirteenthTab.Controls.Add(Me.CommenterSurnameBox)
        Me.ThirteenthTab.Controls.Add(Me.CommenterTitleBox)
        Me.ThirteenthTab.Controls.Add(Me.CommentTextBox)
        Me.ThirteenthTab.Controls.Add(Me.SendCommentButton)
        Me.ThirteenthTab.Controls.Add(Me.CommentBrowser)
        Me.ThirteenthTab.Location = New System.Drawing.Point(4, 22)
        Me.ThirteenthTab.Name = "ThirteenthTab"
        Me.ThirteenthTab.Size = New System.Drawing.Size(992, 650)
        Me.ThirteenthTab.TabIndex = 12
        Me.ThirteenthTab.Text = "Görüş"
        '
        'FourteenthTab
        '
        Me.FourteenthTab.Controls.Add(Me.FirstVideoLink)
        Me.FourteenthTab.Controls.Add(Me.ContactLink)
        Me.FourteenthTab.Controls.Add(Me.HelpLinkLabel)
        Me.FourteenthTab.Controls.Add(Me.alq)
        Me.FourteenthTab.Controls.Add(Me.alx)
        Me.FourteenthTab.Controls.Add(Me.PreviewBrowser)
        Me.FourteenthTab.Controls.Add(Me.FormBrowser)
        Me.FourteenthTab.Location = New System.Drawing.Point(4, 22)
        Me.FourteenthTab.Name = "FourteenthTab"
        Me.FourteenthTab.Size = New System.Drawing.Size(992, 650)
        Me.FourteenthTab.TabIndex = 13
        Me.FourteenthTab.Text = "Yardım"
        '
        'OverrideCheckBox
        '
        Me.OverrideCheckBox.Location = New System.Drawing.Point(8, 8)
        Me.OverrideCheckBox.Name = "OverrideCheckBox"
        Me.OverrideCheckBox.Size = New System.Drawing.Size(70, 24)
        Me.OverrideCheckBox.Text = "Göster"
        Me.OverrideCheckBox.TabIndex = 0
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Controls.Add(Me.BranchColumnRadio)
        Me.OptionsPanel.Controls.Add(Me.ByTeacherRadio)
        Me.OptionsPanel.Controls.Add(Me.FilterCombo)
        Me.OptionsPanel.Controls.Add(Me.BranchFilterComboBox)
        Me.OptionsPanel.Controls.Add(Me.IncludeTeachersCheckBox)
        Me.OptionsPanel.Controls.Add(Me.BranchesCheckBox)
        Me.OptionsPanel.ColumnCount = 6
        Me.OptionsPanel.RowCount = 1
        Me.OptionsPanel.Location = New System.Drawing.Point(80, 4)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(800, 32)
        Me.OptionsPanel.TabIndex = 1
        '
        'BranchColumnRadio
        '
        Me.BranchColumnRadio.Checked = True
        Me.BranchColumnRadio.Location = New System.Drawing.Point(3, 3)
        Me.BranchColumnRadio.Name = "BranchColumnRadio"
        Me.BranchColumnRadio.Size = New System.Drawing.Size(60, 24)
        Me.BranchColumnRadio.Text = "Şube"
        Me.BranchColumnRadio.TabIndex = 0
        '
        'ByTeacherRadio
        '
        Me.ByTeacherRadio.Location = New System.Drawing.Point(29, 3)
        Me.ByTeacherRadio.Name = "ByTeacherRadio"
        Me.ByTeacherRadio.Size = New System.Drawing.Size(90, 24)
        Me.ByTeacherRadio.Text = "Öğretmen"
        Me.ByTeacherRadio.TabIndex = 1
        '
        'FilterCombo
        '
        Me.FilterCombo.Location = New System.Drawing.Point(55, 3)
        Me.FilterCombo.Name = "FilterCombo"
        Me.FilterCombo.Size = New System.Drawing.Size(180, 21)
        Me.FilterCombo.TabIndex = 2
        '
        'BranchFilterComboBox
        '
        Me.BranchFilterComboBox.Location = New System.Drawing.Point(241, 3)
        Me.BranchFilterComboBox.Name = "BranchFilterComboBox"
        Me.BranchFilterComboBox.Size = New System.Drawing.Size(180, 21)
        Me.BranchFilterComboBox.TabIndex = 3
        '
        'IncludeTeachersCheckBox
        '
        Me.IncludeTeachersCheckBox.Location = New System.Drawing.Point(427, 3)
        Me.IncludeTeachersCheckBox.Name = "IncludeTeachersCheckBox"
        Me.IncludeTeachersCheckBox.Size = New System.Drawing.Size(120, 24)
        Me.IncludeTeachersCheckBox.TabIndex = 4
        Me.IncludeTeachersCheckBox.Text = "Dersler"
        '
        'BranchesCheckBox
        '
        Me.BranchesCheckBox.Location = New System.Drawing.Point(553, 3)
        Me.BranchesCheckBox.Name = "BranchesCheckBox"
        Me.BranchesCheckBox.Size = New System.Drawing.Size(120, 24)
        Me.BranchesCheckBox.TabIndex = 5
        Me.BranchesCheckBox.Text = "Öğretmenler"
        '
        'ButtonFlowPanel
        '
        Me.ButtonFlowPanel.Location = New System.Drawing.Point(884, 4)
        Me.ButtonFlowPanel.Name = "ButtonFlowPanel"
        Me.ButtonFlowPanel.Size = New System.Drawing.Size(100, 32)
        Me.ButtonFlowPanel.TabIndex = 2
        '
        'SchedulePanel
        '
        Me.SchedulePanel.Controls.Add(Me.ScheduleGrid)
        Me.SchedulePanel.Location = New System.Drawing.Point(8, 40)
        Me.SchedulePanel.Name = "SchedulePanel"
        Me.SchedulePanel.Size = New System.Drawing.Size(976, 602)
        Me.SchedulePanel.TabIndex = 3
        '
        'ScheduleGrid
        '
        Me.ScheduleGrid.Cols = 2
        Me.ScheduleGrid.Rows = 51
        Me.ScheduleGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleGrid.FixedRows = 1
        Me.ScheduleGrid.FixedCols = 2
        Me.ScheduleGrid.Location = New System.Drawing.Point(0, 0)
        Me.ScheduleGrid.Name = "ScheduleGrid"
        Me.ScheduleGrid.Size = New System.Drawing.Size(976, 602)
        Me.ScheduleGrid.TabIndex = 0
        '
        'FifthGroupBox
        '
        Me.FifthGroupBox.Controls.Add(Me.ProvinceBox)
        Me.FifthGroupBox.Controls.Add(Me.AddTextBox)
        Me.FifthGroupBox.Controls.Add(Me.SchoolBox)
        Me.FifthGroupBox.Controls.Add(Me.TeacherNameBox)
        Me.FifthGroupBox.Controls.Add(Me.DetailBox)
        Me.FifthGroupBox.Controls.Add(Me.ExtraTextBox)
        Me.FifthGroupBox.Controls.Add(Me.LanguageComboBox)
        Me.FifthGroupBox.Controls.Add(Me.SelectionBox)
        Me.FifthGroupBox.Controls.Add(Me.ClassListBox)
        Me.FifthGroupBox.Controls.Add(Me.ActionButton032)
        Me.FifthGroupBox.Controls.Add(Me.ActionButton042)
        Me.FifthGroupBox.Controls.Add(Me.LoadTrigger)
        Me.FifthGroupBox.Controls.Add(Me.HelpLabel)
        Me.FifthGroupBox.Controls.Add(Me.FileListView)
        Me.FifthGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.FifthGroupBox.Name = "FifthGroupBox"
        Me.FifthGroupBox.Size = New System.Drawing.Size(976, 634)
        Me.FifthGroupBox.TabIndex = 0
        '
        'ProvinceBox
        '
        Me.ProvinceBox.Location = New System.Drawing.Point(10, 20)
        Me.ProvinceBox.Name = "ProvinceBox"
        Me.ProvinceBox.Size = New System.Drawing.Size(300, 20)
        Me.ProvinceBox.TabIndex = 0
        '
        'AddTextBox
        '
        Me.AddTextBox.Location = New System.Drawing.Point(10, 48)
        Me.AddTextBox.Name = "AddTextBox"
        Me.AddTextBox.Size = New System.Drawing.Size(300, 20)
        Me.AddTextBox.TabIndex = 1
        '
        'SchoolBox
        '
        Me.SchoolBox.Location = New System.Drawing.Point(10, 76)
        Me.SchoolBox.Name = "SchoolBox"
        Me.SchoolBox.Size = New System.Drawing.Size(300, 20)
        Me.SchoolBox.TabIndex = 2
        '
        'TeacherNameBox
        '
        Me.TeacherNameBox.Location = New System.Drawing.Point(10, 104)
        Me.TeacherNameBox.Name = "TeacherNameBox"
        Me.TeacherNameBox.Size = New System.Drawing.Size(300, 20)
        Me.TeacherNameBox.TabIndex = 3
        '
        'DetailBox
        '
        Me.DetailBox.Location = New System.Drawing.Point(10, 132)
        Me.DetailBox.Name = "DetailBox"
        Me.DetailBox.Size = New System.Drawing.Size(300, 20)
        Me.DetailBox.TabIndex = 4
        '
        'ExtraTextBox
        '
        Me.ExtraTextBox.Location = New System.Drawing.Point(10, 160)
        Me.ExtraTextBox.Name = "ExtraTextBox"
        Me.ExtraTextBox.Size = New System.Drawing.Size(300, 20)
        Me.ExtraTextBox.TabIndex = 5
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.Items.AddRange(New Object() {"İlkokul", "Ortaokul", "Lise"})
        Me.LanguageComboBox.Location = New System.Drawing.Point(10, 190)
        Me.LanguageComboBox.Name = "LanguageComboBox"
        Me.LanguageComboBox.Size = New System.Drawing.Size(140, 21)
        Me.LanguageComboBox.TabIndex = 6
        '
        'SelectionBox
        '
        Me.SelectionBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.SelectionBox.Location = New System.Drawing.Point(160, 190)
        Me.SelectionBox.Name = "SelectionBox"
        Me.SelectionBox.Size = New System.Drawing.Size(60, 21)
        Me.SelectionBox.TabIndex = 7
        '
        'ClassListBox
        '
        Me.ClassListBox.Location = New System.Drawing.Point(10, 220)
        Me.ClassListBox.Name = "ClassListBox"
        Me.ClassListBox.Size = New System.Drawing.Size(210, 160)
        Me.ClassListBox.TabIndex = 8
        '
        'ActionButton032
        '
        Me.ActionButton032.Location = New System.Drawing.Point(230, 220)
        Me.ActionButton032.Name = "ActionButton032"
        Me.ActionButton032.Size = New System.Drawing.Size(80, 23)
        Me.ActionButton032.TabIndex = 9
        '
        'ActionButton042
        '
        Me.ActionButton042.Location = New System.Drawing.Point(230, 249)
        Me.ActionButton042.Name = "ActionButton042"
        Me.ActionButton042.Size = New System.Drawing.Size(80, 23)
        Me.ActionButton042.TabIndex = 10
        '
        'LoadTrigger
        '
        Me.LoadTrigger.Controls.Add(Me.FieldLabel01)
        Me.LoadTrigger.Controls.Add(Me.EntryMask01)
        Me.LoadTrigger.Controls.Add(Me.EntryMask20)
        Me.LoadTrigger.Controls.Add(Me.FieldLabel02)
        Me.LoadTrigger.Controls.Add(Me.EntryMask02)
        Me.LoadTrigger.Controls.Add(Me.EntryMask03)
        Me.LoadTrigger.Controls.Add(Me.FieldLabel03)
        Me.LoadTrigger.Controls.Add(Me.EntryMask04)
        Me.LoadTrigger.Controls.Add(Me.EntryMask05)
        Me.LoadTrigger.Controls.Add(Me.FieldLabel04)
        Me.LoadTrigger.Controls.Add(Me.EntryMask06)
        Me.LoadTrigger.Controls.Add(Me.EntryMask07)
        Me.LoadTrigger.Controls.Add(Me.FieldLabel05)
        Me.LoadTrigger.Controls.Add(Me.EntryMask08)
        Me.LoadTrigger.Controls.Add(Me.EntryMask09)
        Me.LoadTrigger.Controls.Add(Me.Label24)
        Me.LoadTrigger.Controls.Add(Me.EntryMask10)
        Me.LoadTrigger.Controls.Add(Me.EntryMask11)
        Me.LoadTrigger.Controls.Add(Me.Label25)
        Me.LoadTrigger.Controls.Add(Me.EntryMask12)
        Me.LoadTrigger.Controls.Add(Me.EntryMask13)
        Me.LoadTrigger.Controls.Add(Me.Label26)
        Me.LoadTrigger.Controls.Add(Me.EntryMask14)
        Me.LoadTrigger.Controls.Add(Me.EntryMask15)
        Me.LoadTrigger.Controls.Add(Me.Label27)
        Me.LoadTrigger.Controls.Add(Me.EntryMask16)
        Me.LoadTrigger.Controls.Add(Me.EntryMask17)
        Me.LoadTrigger.Controls.Add(Me.Label28)
        Me.LoadTrigger.Controls.Add(Me.EntryMask18)
        Me.LoadTrigger.Controls.Add(Me.EntryMask19)
        Me.LoadTrigger.Location = New System.Drawing.Point(330, 20)
        Me.LoadTrigger.Name = "LoadTrigger"
        Me.LoadTrigger.Size = New System.Drawing.Size(300, 300)
        Me.LoadTrigger.TabIndex = 11
        '
        'FieldLabel01
        '
        Me.FieldLabel01.Location = New System.Drawing.Point(3, 6)
        Me.FieldLabel01.Name = "FieldLabel01"
        Me.FieldLabel01.Size = New System.Drawing.Size(70, 17)
        Me.FieldLabel01.TabIndex = 0
        Me.FieldLabel01.Text = "1. Saat"
        '
        'EntryMask01
        '
        Me.EntryMask01.Location = New System.Drawing.Point(80, 3)
        Me.EntryMask01.Name = "EntryMask01"
        Me.EntryMask01.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask01.TabIndex = 1
        '
        'EntryMask20
        '
        Me.EntryMask20.Location = New System.Drawing.Point(150, 3)
        Me.EntryMask20.Name = "EntryMask20"
        Me.EntryMask20.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask20.TabIndex = 2
        '
        'FieldLabel02
        '
        Me.FieldLabel02.Location = New System.Drawing.Point(3, 34)
        Me.FieldLabel02.Name = "FieldLabel02"
        Me.FieldLabel02.Size = New System.Drawing.Size(70, 17)
        Me.FieldLabel02.TabIndex = 3
        Me.FieldLabel02.Text = "2. Saat"
        '
        'EntryMask02
        '
        Me.EntryMask02.Location = New System.Drawing.Point(80, 31)
        Me.EntryMask02.Name = "EntryMask02"
        Me.EntryMask02.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask02.TabIndex = 4
        '
        'EntryMask03
        '
        Me.EntryMask03.Location = New System.Drawing.Point(150, 31)
        Me.EntryMask03.Name = "EntryMask03"
        Me.EntryMask03.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask03.TabIndex = 5
        '
        'FieldLabel03
        '
        Me.FieldLabel03.Location = New System.Drawing.Point(3, 62)
        Me.FieldLabel03.Name = "FieldLabel03"
        Me.FieldLabel03.Size = New System.Drawing.Size(70, 17)
        Me.FieldLabel03.TabIndex = 6
        Me.FieldLabel03.Text = "3. Saat"
        '
        'EntryMask04
        '
        Me.EntryMask04.Location = New System.Drawing.Point(80, 59)
        Me.EntryMask04.Name = "EntryMask04"
        Me.EntryMask04.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask04.TabIndex = 7
        '
        'EntryMask05
        '
        Me.EntryMask05.Location = New System.Drawing.Point(150, 59)
        Me.EntryMask05.Name = "EntryMask05"
        Me.EntryMask05.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask05.TabIndex = 8
        '
        'FieldLabel04
        '
        Me.FieldLabel04.Location = New System.Drawing.Point(3, 90)
        Me.FieldLabel04.Name = "FieldLabel04"
        Me.FieldLabel04.Size = New System.Drawing.Size(70, 17)
        Me.FieldLabel04.TabIndex = 9
        Me.FieldLabel04.Text = "4. Saat"
        '
        'EntryMask06
        '
        Me.EntryMask06.Location = New System.Drawing.Point(80, 87)
        Me.EntryMask06.Name = "EntryMask06"
        Me.EntryMask06.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask06.TabIndex = 10
        '
        'EntryMask07
        '
        Me.EntryMask07.Location = New System.Drawing.Point(150, 87)
        Me.EntryMask07.Name = "EntryMask07"
        Me.EntryMask07.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask07.TabIndex = 11
        '
        'FieldLabel05
        '
        Me.FieldLabel05.Location = New System.Drawing.Point(3, 118)
        Me.FieldLabel05.Name = "FieldLabel05"
        Me.FieldLabel05.Size = New System.Drawing.Size(70, 17)
        Me.FieldLabel05.TabIndex = 12
        Me.FieldLabel05.Text = "5. Saat"
        '
        'EntryMask08
        '
        Me.EntryMask08.Location = New System.Drawing.Point(80, 115)
        Me.EntryMask08.Name = "EntryMask08"
        Me.EntryMask08.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask08.TabIndex = 13
        '
        'EntryMask09
        '
        Me.EntryMask09.Location = New System.Drawing.Point(150, 115)
        Me.EntryMask09.Name = "EntryMask09"
        Me.EntryMask09.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask09.TabIndex = 14
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(3, 146)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 17)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "6. Saat"
        '
        'EntryMask10
        '
        Me.EntryMask10.Location = New System.Drawing.Point(80, 143)
        Me.EntryMask10.Name = "EntryMask10"
        Me.EntryMask10.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask10.TabIndex = 16
        '
        'EntryMask11
        '
        Me.EntryMask11.Location = New System.Drawing.Point(150, 143)
        Me.EntryMask11.Name = "EntryMask11"
        Me.EntryMask11.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask11.TabIndex = 17
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(3, 174)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(70, 17)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "7. Saat"
        '
        'EntryMask12
        '
        Me.EntryMask12.Location = New System.Drawing.Point(80, 171)
        Me.EntryMask12.Name = "EntryMask12"
        Me.EntryMask12.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask12.TabIndex = 19
        '
        'EntryMask13
        '
        Me.EntryMask13.Location = New System.Drawing.Point(150, 171)
        Me.EntryMask13.Name = "EntryMask13"
        Me.EntryMask13.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask13.TabIndex = 20
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(3, 202)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(70, 17)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "8. Saat"
        '
        'EntryMask14
        '
        Me.EntryMask14.Location = New System.Drawing.Point(80, 199)
        Me.EntryMask14.Name = "EntryMask14"
        Me.EntryMask14.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask14.TabIndex = 22
        '
        'EntryMask15
        '
        Me.EntryMask15.Location = New System.Drawing.Point(150, 199)
        Me.EntryMask15.Name = "EntryMask15"
        Me.EntryMask15.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask15.TabIndex = 23
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(3, 230)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 17)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "9. Saat"
        '
        'EntryMask16
        '
        Me.EntryMask16.Location = New System.Drawing.Point(80, 227)
        Me.EntryMask16.Name = "EntryMask16"
        Me.EntryMask16.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask16.TabIndex = 25
        '
        'EntryMask17
        '
        Me.EntryMask17.Location = New System.Drawing.Point(150, 227)
        Me.EntryMask17.Name = "EntryMask17"
        Me.EntryMask17.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask17.TabIndex = 26
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(3, 258)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 17)
        Me.Label28.TabIndex = 27
        Me.Label28.Text = "10. Saat"
        '
        'EntryMask18
        '
        Me.EntryMask18.Location = New System.Drawing.Point(80, 255)
        Me.EntryMask18.Name = "EntryMask18"
        Me.EntryMask18.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask18.TabIndex = 28
        '
        'EntryMask19
        '
        Me.EntryMask19.Location = New System.Drawing.Point(150, 255)
        Me.EntryMask19.Name = "EntryMask19"
        Me.EntryMask19.Size = New System.Drawing.Size(60, 20)
        Me.EntryMask19.TabIndex = 29
        '
        'HelpLabel
        '
        Me.HelpLabel.Location = New System.Drawing.Point(10, 390)
        Me.HelpLabel.Name = "HelpLabel"
        Me.HelpLabel.Size = New System.Drawing.Size(620, 17)
        Me.HelpLabel.TabIndex = 12
        Me.HelpLabel.Text = "Açık Veri Dosyası:"
        '
        'FileListView
        '
        Me.FileListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumnHeader, Me.SizeColumnHeader, Me.DateColumnHeader})
        Me.NameColumnHeader.Text = "Sıra"
        Me.SizeColumnHeader.Text = "Sınıf Düzeyi"
        Me.SizeColumnHeader.Width = 100
        Me.DateColumnHeader.Text = "Kod"
        Me.FileListView.Location = New System.Drawing.Point(10, 410)
        Me.FileListView.Name = "FileListView"
        Me.FileListView.Size = New System.Drawing.Size(620, 210)
        Me.FileListView.TabIndex = 13
        Me.FileListView.View = System.Windows.Forms.View.Details
        '
        'ContactGroup
        '
        Me.ContactGroup.Controls.Add(Me.Label7)
        Me.ContactGroup.Controls.Add(Me.BranchCodeBox)
        Me.ContactGroup.Controls.Add(Me.Label8)
        Me.ContactGroup.Controls.Add(Me.BranchNameBox)
        Me.ContactGroup.Controls.Add(Me.Label9)
        Me.ContactGroup.Controls.Add(Me.BranchComboBox)
        Me.ContactGroup.Controls.Add(Me.AreaBox)
        Me.ContactGroup.Controls.Add(Me.AddBranchButton)
        Me.ContactGroup.Controls.Add(Me.UpdateBranchButton)
        Me.ContactGroup.Controls.Add(Me.DeleteBranchButton)
        Me.ContactGroup.Controls.Add(Me.DeleteBranchesButton)
        Me.ContactGroup.Location = New System.Drawing.Point(8, 8)
        Me.ContactGroup.Name = "ContactGroup"
        Me.ContactGroup.Size = New System.Drawing.Size(330, 230)
        Me.ContactGroup.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Şubenin Adı"
        '
        'BranchCodeBox
        '
        Me.BranchCodeBox.Location = New System.Drawing.Point(115, 20)
        Me.BranchCodeBox.Name = "BranchCodeBox"
        Me.BranchCodeBox.Size = New System.Drawing.Size(200, 20)
        Me.BranchCodeBox.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 17)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Kısa Ad"
        '
        'BranchNameBox
        '
        Me.BranchNameBox.Location = New System.Drawing.Point(115, 48)
        Me.BranchNameBox.Name = "BranchNameBox"
        Me.BranchNameBox.Size = New System.Drawing.Size(200, 20)
        Me.BranchNameBox.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 17)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Basamak"
        '
        'BranchComboBox
        '
        Me.BranchComboBox.Location = New System.Drawing.Point(115, 76)
        Me.BranchComboBox.Name = "BranchComboBox"
        Me.BranchComboBox.Size = New System.Drawing.Size(200, 21)
        Me.BranchComboBox.TabIndex = 5
        '
        'AreaBox
        '
        Me.AreaBox.Location = New System.Drawing.Point(115, 104)
        Me.AreaBox.Name = "AreaBox"
        Me.AreaBox.Size = New System.Drawing.Size(200, 21)
        Me.AreaBox.TabIndex = 6
        '
        'AddBranchButton
        '
        Me.AddBranchButton.Location = New System.Drawing.Point(10, 140)
        Me.AddBranchButton.Name = "AddBranchButton"
        Me.AddBranchButton.Size = New System.Drawing.Size(95, 23)
        Me.AddBranchButton.TabIndex = 7
        Me.AddBranchButton.Text = "Ekle"
        '
        'UpdateBranchButton
        '
        Me.UpdateBranchButton.Location = New System.Drawing.Point(110, 140)
        Me.UpdateBranchButton.Name = "UpdateBranchButton"
        Me.UpdateBranchButton.Size = New System.Drawing.Size(95, 23)
        Me.UpdateBranchButton.TabIndex = 8
        Me.UpdateBranchButton.Text = "Güncelle"
        '
        'DeleteBranchButton
        '
        Me.DeleteBranchButton.Location = New System.Drawing.Point(210, 140)
        Me.DeleteBranchButton.Name = "DeleteBranchButton"
        Me.DeleteBranchButton.Size = New System.Drawing.Size(95, 23)
        Me.DeleteBranchButton.TabIndex = 9
        Me.DeleteBranchButton.Text = "Sil"
        '
        'DeleteBranchesButton
        '
        Me.DeleteBranchesButton.Location = New System.Drawing.Point(10, 170)
        Me.DeleteBranchesButton.Name = "DeleteBranchesButton"
        Me.DeleteBranchesButton.Size = New System.Drawing.Size(195, 23)
        Me.DeleteBranchesButton.TabIndex = 10
        Me.DeleteBranchesButton.Text = "Bütün Şubeleri Sil"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 244)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(330, 17)
        Me.Label10.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 266)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(330, 17)
        Me.Label1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 288)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(330, 17)
        Me.Label2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 310)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(330, 17)
        Me.Label3.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 332)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(330, 17)
        Me.Label4.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 354)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(330, 17)
        Me.Label5.TabIndex = 6
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 390)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(150, 17)
        Me.Label21.TabIndex = 7
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(170, 390)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(60, 17)
        Me.Label29.TabIndex = 8
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(240, 390)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(60, 17)
        Me.Label33.TabIndex = 9
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(8, 412)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(330, 20)
        Me.NameTextBox.TabIndex = 10
        '
        'BranchListView
        '
        Me.BranchListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FirstColumnHeader, Me.SecondColumnHeader, Me.ThirdColumnHeader, Me.FourthColumnHeader})
        Me.FirstColumnHeader.Text = "Sıra"
        Me.SecondColumnHeader.Text = "Şubenin Adı"
        Me.SecondColumnHeader.Width = 100
        Me.ThirdColumnHeader.Text = "Kısa Adı"
        Me.ThirdColumnHeader.Width = 90
        Me.FourthColumnHeader.Text = "Basamak"
        Me.FourthColumnHeader.Width = 90
        Me.BranchListView.Location = New System.Drawing.Point(346, 8)
        Me.BranchListView.Name = "BranchListView"
        Me.BranchListView.Size = New System.Drawing.Size(638, 330)
        Me.BranchListView.TabIndex = 11
        Me.BranchListView.View = System.Windows.Forms.View.Details
        '
        'AssignmentListView
        '
        Me.AssignmentListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.HistoryDateColumnHeader, Me.HistoryNameColumnHeader, Me.HistoryStatusColumnHeader, Me.HistoryNoteColumnHeader})
        Me.HistoryDateColumnHeader.Text = "Sıra"
        Me.HistoryNameColumnHeader.Text = "Şube"
        Me.HistoryStatusColumnHeader.Text = "Ders"
        Me.HistoryStatusColumnHeader.Width = 100
        Me.HistoryNoteColumnHeader.Text = "Saat"
        Me.AssignmentListView.Location = New System.Drawing.Point(346, 344)
        Me.AssignmentListView.Name = "AssignmentListView"
        Me.AssignmentListView.Size = New System.Drawing.Size(638, 298)
        Me.AssignmentListView.TabIndex = 12
        Me.AssignmentListView.View = System.Windows.Forms.View.Details
        '
        'AddressGroup
        '
        Me.AddressGroup.Controls.Add(Me.InfoLabel11)
        Me.AddressGroup.Controls.Add(Me.FullNameBox)
        Me.AddressGroup.Controls.Add(Me.InfoLabel12)
        Me.AddressGroup.Controls.Add(Me.ClassNameBox)
        Me.AddressGroup.Controls.Add(Me.NoteLabel3)
        Me.AddressGroup.Controls.Add(Me.AreaCombo)
        Me.AddressGroup.Controls.Add(Me.ValueLabel2)
        Me.AddressGroup.Controls.Add(Me.MaxCourseCombo)
        Me.AddressGroup.Controls.Add(Me.SaveTeacherButton)
        Me.AddressGroup.Controls.Add(Me.UpdateTeacherButton)
        Me.AddressGroup.Controls.Add(Me.DeleteTeacherButton)
        Me.AddressGroup.Controls.Add(Me.ApplyButton3)
        Me.AddressGroup.Controls.Add(Me.aip)
        Me.AddressGroup.Location = New System.Drawing.Point(8, 8)
        Me.AddressGroup.Name = "AddressGroup"
        Me.AddressGroup.Size = New System.Drawing.Size(380, 230)
        Me.AddressGroup.TabIndex = 0
        '
        'InfoLabel11
        '
        Me.InfoLabel11.Location = New System.Drawing.Point(10, 23)
        Me.InfoLabel11.Name = "InfoLabel11"
        Me.InfoLabel11.Size = New System.Drawing.Size(150, 17)
        Me.InfoLabel11.TabIndex = 0
        Me.InfoLabel11.Text = "Ad ve Soyad"
        '
        'FullNameBox
        '
        Me.FullNameBox.Location = New System.Drawing.Point(165, 20)
        Me.FullNameBox.Name = "FullNameBox"
        Me.FullNameBox.Size = New System.Drawing.Size(200, 20)
        Me.FullNameBox.TabIndex = 1
        '
        'InfoLabel12
        '
        Me.InfoLabel12.Location = New System.Drawing.Point(10, 51)
        Me.InfoLabel12.Name = "InfoLabel12"
        Me.InfoLabel12.Size = New System.Drawing.Size(150, 17)
        Me.InfoLabel12.TabIndex = 2
        Me.InfoLabel12.Text = "Kısa Adı"
        '
        'ClassNameBox
        '
        Me.ClassNameBox.Location = New System.Drawing.Point(165, 48)
        Me.ClassNameBox.Name = "ClassNameBox"
        Me.ClassNameBox.Size = New System.Drawing.Size(200, 20)
        Me.ClassNameBox.TabIndex = 3
        '
        'NoteLabel3
        '
        Me.NoteLabel3.Location = New System.Drawing.Point(10, 79)
        Me.NoteLabel3.Name = "NoteLabel3"
        Me.NoteLabel3.Size = New System.Drawing.Size(150, 17)
        Me.NoteLabel3.TabIndex = 4
        Me.NoteLabel3.Text = "Alanı"
        '
        'AreaCombo
        '
        Me.AreaCombo.Location = New System.Drawing.Point(165, 76)
        Me.AreaCombo.Name = "AreaCombo"
        Me.AreaCombo.Size = New System.Drawing.Size(200, 21)
        Me.AreaCombo.TabIndex = 5
        '
        'ValueLabel2
        '
        Me.ValueLabel2.Location = New System.Drawing.Point(10, 107)
        Me.ValueLabel2.Name = "ValueLabel2"
        Me.ValueLabel2.Size = New System.Drawing.Size(150, 17)
        Me.ValueLabel2.TabIndex = 6
        Me.ValueLabel2.Text = "Maksimum Ders Sayısı"
        '
        'MaxCourseCombo
        '
        Me.MaxCourseCombo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50"})
        Me.MaxCourseCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaxCourseCombo.Location = New System.Drawing.Point(165, 104)
        Me.MaxCourseCombo.Name = "MaxCourseCombo"
        Me.MaxCourseCombo.Size = New System.Drawing.Size(80, 21)
        Me.MaxCourseCombo.TabIndex = 7
        '
        'SaveTeacherButton
        '
        Me.SaveTeacherButton.Location = New System.Drawing.Point(10, 140)
        Me.SaveTeacherButton.Name = "SaveTeacherButton"
        Me.SaveTeacherButton.Size = New System.Drawing.Size(85, 23)
        Me.SaveTeacherButton.TabIndex = 8
        Me.SaveTeacherButton.Text = "Ekle"
        '
        'UpdateTeacherButton
        '
        Me.UpdateTeacherButton.Location = New System.Drawing.Point(100, 140)
        Me.UpdateTeacherButton.Name = "UpdateTeacherButton"
        Me.UpdateTeacherButton.Size = New System.Drawing.Size(85, 23)
        Me.UpdateTeacherButton.TabIndex = 9
        Me.UpdateTeacherButton.Text = "Güncelle"
        '
        'DeleteTeacherButton
        '
        Me.DeleteTeacherButton.Location = New System.Drawing.Point(190, 140)
        Me.DeleteTeacherButton.Name = "DeleteTeacherButton"
        Me.DeleteTeacherButton.Size = New System.Drawing.Size(85, 23)
        Me.DeleteTeacherButton.TabIndex = 10
        Me.DeleteTeacherButton.Text = "Sil"
        '
        'ApplyButton3
        '
        Me.ApplyButton3.Location = New System.Drawing.Point(280, 140)
        Me.ApplyButton3.Name = "ApplyButton3"
        Me.ApplyButton3.Size = New System.Drawing.Size(85, 23)
        Me.ApplyButton3.TabIndex = 11
        Me.ApplyButton3.Text = "Temizle"
        '
        'aip
        '
        Me.aip.Location = New System.Drawing.Point(10, 170)
        Me.aip.Name = "aip"
        Me.aip.Size = New System.Drawing.Size(175, 23)
        Me.aip.TabIndex = 12
        Me.aip.Text = "Bütün Öğretmenleri Sil"
        '
        'CountLabel
        '
        Me.CountLabel.Location = New System.Drawing.Point(8, 244)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(380, 17)
        Me.CountLabel.TabIndex = 1
        '
        'ItemList
        '
        Me.ItemList.Location = New System.Drawing.Point(8, 266)
        Me.ItemList.Name = "ItemList"
        Me.ItemList.Size = New System.Drawing.Size(380, 376)
        Me.ItemList.TabIndex = 2
        '
        'ResultsListView
        '
        Me.ResultsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TwelfthColumnHeader, Me.ThirteenthColumnHeader, Me.FourteenthColumnHeader, Me.FifteenthColumnHeader, Me.SixteenthColumnHeader, Me.SeventeenthColumnHeader, Me.EighteenthColumnHeader})
        Me.TwelfthColumnHeader.Text = "Sıra"
        Me.ThirteenthColumnHeader.Text = "Adı Soyadı"
        Me.ThirteenthColumnHeader.Width = 130
        Me.FourteenthColumnHeader.Text = "Kısa Adı"
        Me.FourteenthColumnHeader.Width = 90
        Me.FifteenthColumnHeader.Text = "Alanı"
        Me.FifteenthColumnHeader.Width = 90
        Me.SixteenthColumnHeader.Text = "Ders Sayısı"
        Me.SixteenthColumnHeader.Width = 90
        Me.SeventeenthColumnHeader.Text = "Atanan Saat"
        Me.SeventeenthColumnHeader.Width = 90
        Me.EighteenthColumnHeader.Text = "İkili Öbek"
        Me.EighteenthColumnHeader.Width = 90
        Me.ResultsListView.Location = New System.Drawing.Point(396, 8)
        Me.ResultsListView.Name = "ResultsListView"
        Me.ResultsListView.Size = New System.Drawing.Size(588, 634)
        Me.ResultsListView.TabIndex = 3
        Me.ResultsListView.View = System.Windows.Forms.View.Details
        '
        'PaymentGroup
        '
        Me.PaymentGroup.Controls.Add(Me.CourseCode)
        Me.PaymentGroup.Controls.Add(Me.Label11)
        Me.PaymentGroup.Controls.Add(Me.CourseName)
        Me.PaymentGroup.Controls.Add(Me.Label12)
        Me.PaymentGroup.Controls.Add(Me.CourseBox)
        Me.PaymentGroup.Controls.Add(Me.ActionsGroup)
        Me.PaymentGroup.Controls.Add(Me.Grade2Group)
        Me.PaymentGroup.Controls.Add(Me.Grade3Group)
        Me.PaymentGroup.Controls.Add(Me.DetailsGroup)
        Me.PaymentGroup.Controls.Add(Me.SaveCourseButton)
        Me.PaymentGroup.Controls.Add(Me.SaveButton)
        Me.PaymentGroup.Controls.Add(Me.aeu)
        Me.PaymentGroup.Controls.Add(Me.ApplyButton4)
        Me.PaymentGroup.Controls.Add(Me.DeleteCoursesButton)
        Me.PaymentGroup.Location = New System.Drawing.Point(8, 8)
        Me.PaymentGroup.Name = "PaymentGroup"
        Me.PaymentGroup.Size = New System.Drawing.Size(976, 330)
        Me.PaymentGroup.TabIndex = 0
        '
        'CourseCode
        '
        Me.CourseCode.Location = New System.Drawing.Point(10, 20)
        Me.CourseCode.Name = "CourseCode"
        Me.CourseCode.Size = New System.Drawing.Size(120, 20)
        Me.CourseCode.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(140, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 17)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Ders adı"
        '
        'CourseName
        '
        Me.CourseName.Location = New System.Drawing.Point(205, 20)
        Me.CourseName.Name = "CourseName"
        Me.CourseName.Size = New System.Drawing.Size(250, 20)
        Me.CourseName.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(465, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 17)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Kısa Ad"
        '
        'CourseBox
        '
        Me.CourseBox.Location = New System.Drawing.Point(530, 20)
        Me.CourseBox.Name = "CourseBox"
        Me.CourseBox.Size = New System.Drawing.Size(120, 20)
        Me.CourseBox.TabIndex = 4
        '
        'ActionsGroup
        '
        Me.ActionsGroup.Controls.Add(Me.ClassWeeklyHoursCombo)
        Me.ActionsGroup.Controls.Add(Me.ExtraValue1)
        Me.ActionsGroup.Controls.Add(Me.ClassScheduleSummaryBox)
        Me.ActionsGroup.Controls.Add(Me.StyleCombo)
        Me.ActionsGroup.Controls.Add(Me.KindCombo)
        Me.ActionsGroup.Controls.Add(Me.OriginCombo)
        Me.ActionsGroup.Controls.Add(Me.BucketCombo)
        Me.ActionsGroup.Controls.Add(Me.ViewCombo)
        Me.ActionsGroup.Controls.Add(Me.GradeCombo)
        Me.ActionsGroup.Controls.Add(Me.SizeCombo)
        Me.ActionsGroup.Location = New System.Drawing.Point(10, 50)
        Me.ActionsGroup.Name = "ActionsGroup"
        Me.ActionsGroup.Size = New System.Drawing.Size(470, 100)
        Me.ActionsGroup.TabIndex = 5
        Me.ActionsGroup.Text = "1. Sınıflar için"
        '
        'ClassWeeklyHoursCombo
        '
        Me.ClassWeeklyHoursCombo.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50"})
        Me.ClassWeeklyHoursCombo.Location = New System.Drawing.Point(10, 20)
        Me.ClassWeeklyHoursCombo.Name = "ClassWeeklyHoursCombo"
        Me.ClassWeeklyHoursCombo.Size = New System.Drawing.Size(60, 21)
        Me.ClassWeeklyHoursCombo.TabIndex = 0
        '
        'ExtraValue1
        '
        Me.ExtraValue1.Location = New System.Drawing.Point(80, 20)
        Me.ExtraValue1.Name = "ExtraValue1"
        Me.ExtraValue1.Size = New System.Drawing.Size(60, 20)
        Me.ExtraValue1.TabIndex = 1
        '
        'ClassScheduleSummaryBox
        '
        Me.ClassScheduleSummaryBox.Location = New System.Drawing.Point(150, 20)
        Me.ClassScheduleSummaryBox.Name = "ClassScheduleSummaryBox"
        Me.ClassScheduleSummaryBox.Size = New System.Drawing.Size(300, 20)
        Me.ClassScheduleSummaryBox.TabIndex = 2
        '
        'StyleCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.StyleCombo, CType(0, Short))
        Me.StyleCombo.Location = New System.Drawing.Point(10, 60)
        Me.StyleCombo.Name = "StyleCombo"
        Me.StyleCombo.Size = New System.Drawing.Size(58, 21)
        Me.StyleCombo.TabIndex = 3
        '
        'KindCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.KindCombo, CType(1, Short))
        Me.KindCombo.Location = New System.Drawing.Point(74, 60)
        Me.KindCombo.Name = "KindCombo"
        Me.KindCombo.Size = New System.Drawing.Size(58, 21)
        Me.KindCombo.TabIndex = 4
        '
        'OriginCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.OriginCombo, CType(2, Short))
        Me.OriginCombo.Location = New System.Drawing.Point(138, 60)
        Me.OriginCombo.Name = "OriginCombo"
        Me.OriginCombo.Size = New System.Drawing.Size(58, 21)
        Me.OriginCombo.TabIndex = 5
        '
        'BucketCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.BucketCombo, CType(3, Short))
        Me.BucketCombo.Location = New System.Drawing.Point(202, 60)
        Me.BucketCombo.Name = "BucketCombo"
        Me.BucketCombo.Size = New System.Drawing.Size(58, 21)
        Me.BucketCombo.TabIndex = 6
        '
        'ViewCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.ViewCombo, CType(4, Short))
        Me.ViewCombo.Location = New System.Drawing.Point(266, 60)
        Me.ViewCombo.Name = "ViewCombo"
        Me.ViewCombo.Size = New System.Drawing.Size(58, 21)
        Me.ViewCombo.TabIndex = 7
        '
        'GradeCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.GradeCombo, CType(5, Short))
        Me.GradeCombo.Location = New System.Drawing.Point(330, 60)
        Me.GradeCombo.Name = "GradeCombo"
        Me.GradeCombo.Size = New System.Drawing.Size(58, 21)
        Me.GradeCombo.TabIndex = 8
        '
        'SizeCombo
        '
        Me.ClassPeriodCombos.SetIndex(Me.SizeCombo, CType(6, Short))
        Me.SizeCombo.Location = New System.Drawing.Point(394, 60)
        Me.SizeCombo.Name = "SizeCombo"
        Me.SizeCombo.Size = New System.Drawing.Size(58, 21)
        Me.SizeCombo.TabIndex = 9
        '
        'Grade2Group
        '
        Me.Grade2Group.Controls.Add(Me.ClassCountComboBox)
        Me.Grade2Group.Controls.Add(Me.ElectiveHours)
        Me.Grade2Group.Controls.Add(Me.Group1SummaryBox)
        Me.Grade2Group.Controls.Add(Me.ScopeCombo)
        Me.Grade2Group.Controls.Add(Me.RankCombo)
        Me.Grade2Group.Controls.Add(Me.WeightCombo)
        Me.Grade2Group.Controls.Add(Me.UnitCombo)
        Me.Grade2Group.Controls.Add(Me.RateCombo)
        Me.Grade2Group.Controls.Add(Me.BasisCombo)
        Me.Grade2Group.Controls.Add(Me.MethodCombo)
        Me.Grade2Group.Location = New System.Drawing.Point(490, 50)
        Me.Grade2Group.Name = "Grade2Group"
        Me.Grade2Group.Size = New System.Drawing.Size(470, 100)
        Me.Grade2Group.TabIndex = 6
        Me.Grade2Group.Text = "2. Sınıflar için"
        '
        'ClassCountComboBox
        '
        Me.ClassCountComboBox.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50"})
        Me.ClassCountComboBox.Location = New System.Drawing.Point(10, 20)
        Me.ClassCountComboBox.Name = "ClassCountComboBox"
        Me.ClassCountComboBox.Size = New System.Drawing.Size(60, 21)
        Me.ClassCountComboBox.TabIndex = 0
        '
        'ElectiveHours
        '
        Me.ElectiveHours.Location = New System.Drawing.Point(80, 20)
        Me.ElectiveHours.Name = "ElectiveHours"
        Me.ElectiveHours.Size = New System.Drawing.Size(60, 20)
        Me.ElectiveHours.TabIndex = 1
        '
        'Group1SummaryBox
        '
        Me.Group1SummaryBox.Location = New System.Drawing.Point(150, 20)
        Me.Group1SummaryBox.Name = "Group1SummaryBox"
        Me.Group1SummaryBox.Size = New System.Drawing.Size(300, 20)
        Me.Group1SummaryBox.TabIndex = 2
        '
        'ScopeCombo
        '
        Me.CategorySelectors.SetIndex(Me.ScopeCombo, CType(0, Short))
        Me.ScopeCombo.Location = New System.Drawing.Point(10, 60)
        Me.ScopeCombo.Name = "ScopeCombo"
        Me.ScopeCombo.Size = New System.Drawing.Size(58, 21)
        Me.ScopeCombo.TabIndex = 3
        '
        'RankCombo
        '
        Me.CategorySelectors.SetIndex(Me.RankCombo, CType(1, Short))
        Me.RankCombo.Location = New System.Drawing.Point(74, 60)
        Me.RankCombo.Name = "RankCombo"
        Me.RankCombo.Size = New System.Drawing.Size(58, 21)
        Me.RankCombo.TabIndex = 4
        '
        'WeightCombo
        '
        Me.CategorySelectors.SetIndex(Me.WeightCombo, CType(2, Short))
        Me.WeightCombo.Location = New System.Drawing.Point(138, 60)
        Me.WeightCombo.Name = "WeightCombo"
        Me.WeightCombo.Size = New System.Drawing.Size(58, 21)
        Me.WeightCombo.TabIndex = 5
        '
        'UnitCombo
        '
        Me.CategorySelectors.SetIndex(Me.UnitCombo, CType(3, Short))
        Me.UnitCombo.Location = New System.Drawing.Point(202, 60)
        Me.UnitCombo.Name = "UnitCombo"
        Me.UnitCombo.Size = New System.Drawing.Size(58, 21)
        Me.UnitCombo.TabIndex = 6
        '
        'RateCombo
        '
        Me.CategorySelectors.SetIndex(Me.RateCombo, CType(4, Short))
        Me.RateCombo.Location = New System.Drawing.Point(266, 60)
        Me.RateCombo.Name = "RateCombo"
        Me.RateCombo.Size = New System.Drawing.Size(58, 21)
        Me.RateCombo.TabIndex = 7
        '
        'BasisCombo
        '
        Me.CategorySelectors.SetIndex(Me.BasisCombo, CType(5, Short))
        Me.BasisCombo.Location = New System.Drawing.Point(330, 60)
        Me.BasisCombo.Name = "BasisCombo"
        Me.BasisCombo.Size = New System.Drawing.Size(58, 21)
        Me.BasisCombo.TabIndex = 8
        '
        'MethodCombo
        '
        Me.CategorySelectors.SetIndex(Me.MethodCombo, CType(6, Short))
        Me.MethodCombo.Location = New System.Drawing.Point(394, 60)
        Me.MethodCombo.Name = "MethodCombo"
        Me.MethodCombo.Size = New System.Drawing.Size(58, 21)
        Me.MethodCombo.TabIndex = 9
        '
        'Grade3Group
        '
        Me.Grade3Group.Controls.Add(Me.ClassComboBox2)
        Me.Grade3Group.Controls.Add(Me.ActivityHours)
        Me.Grade3Group.Controls.Add(Me.Group2SummaryBox)
        Me.Grade3Group.Controls.Add(Me.CurrencyCombo)
        Me.Grade3Group.Controls.Add(Me.PeriodCombo)
        Me.Grade3Group.Controls.Add(Me.TermCombo)
        Me.Grade3Group.Controls.Add(Me.ChannelCombo)
        Me.Grade3Group.Controls.Add(Me.SourceCombo)
        Me.Grade3Group.Controls.Add(Me.TargetCombo)
        Me.Grade3Group.Controls.Add(Me.FormatCombo)
        Me.Grade3Group.Location = New System.Drawing.Point(10, 160)
        Me.Grade3Group.Name = "Grade3Group"
        Me.Grade3Group.Size = New System.Drawing.Size(470, 100)
        Me.Grade3Group.TabIndex = 7
        Me.Grade3Group.Text = "3. Sınıflar için"
        '
        'ClassComboBox2
        '
        Me.ClassComboBox2.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50"})
        Me.ClassComboBox2.Location = New System.Drawing.Point(10, 20)
        Me.ClassComboBox2.Name = "ClassComboBox2"
        Me.ClassComboBox2.Size = New System.Drawing.Size(60, 21)
        Me.ClassComboBox2.TabIndex = 0
        '
        'ActivityHours
        '
        Me.ActivityHours.Location = New System.Drawing.Point(80, 20)
        Me.ActivityHours.Name = "ActivityHours"
        Me.ActivityHours.Size = New System.Drawing.Size(60, 20)
        Me.ActivityHours.TabIndex = 1
        '
        'Group2SummaryBox
        '
        Me.Group2SummaryBox.Location = New System.Drawing.Point(150, 20)
        Me.Group2SummaryBox.Name = "Group2SummaryBox"
        Me.Group2SummaryBox.Size = New System.Drawing.Size(300, 20)
        Me.Group2SummaryBox.TabIndex = 2
        '
        'CurrencyCombo
        '
        Me.Grade3Days.SetIndex(Me.CurrencyCombo, CType(0, Short))
        Me.CurrencyCombo.Location = New System.Drawing.Point(10, 60)
        Me.CurrencyCombo.Name = "CurrencyCombo"
        Me.CurrencyCombo.Size = New System.Drawing.Size(58, 21)
        Me.CurrencyCombo.TabIndex = 3
        '
        'PeriodCombo
        '
        Me.Grade3Days.SetIndex(Me.PeriodCombo, CType(1, Short))
        Me.PeriodCombo.Location = New System.Drawing.Point(74, 60)
        Me.PeriodCombo.Name = "PeriodCombo"
        Me.PeriodCombo.Size = New System.Drawing.Size(58, 21)
        Me.PeriodCombo.TabIndex = 4
        '
        'TermCombo
        '
        Me.Grade3Days.SetIndex(Me.TermCombo, CType(2, Short))
        Me.TermCombo.Location = New System.Drawing.Point(138, 60)
        Me.TermCombo.Name = "TermCombo"
        Me.TermCombo.Size = New System.Drawing.Size(58, 21)
        Me.TermCombo.TabIndex = 5
        '
        'ChannelCombo
        '
        Me.Grade3Days.SetIndex(Me.ChannelCombo, CType(3, Short))
        Me.ChannelCombo.Location = New System.Drawing.Point(202, 60)
        Me.ChannelCombo.Name = "ChannelCombo"
        Me.ChannelCombo.Size = New System.Drawing.Size(58, 21)
        Me.ChannelCombo.TabIndex = 6
        '
        'SourceCombo
        '
        Me.Grade3Days.SetIndex(Me.SourceCombo, CType(4, Short))
        Me.SourceCombo.Location = New System.Drawing.Point(266, 60)
        Me.SourceCombo.Name = "SourceCombo"
        Me.SourceCombo.Size = New System.Drawing.Size(58, 21)
        Me.SourceCombo.TabIndex = 7
        '
        'TargetCombo
        '
        Me.Grade3Days.SetIndex(Me.TargetCombo, CType(5, Short))
        Me.TargetCombo.Location = New System.Drawing.Point(330, 60)
        Me.TargetCombo.Name = "TargetCombo"
        Me.TargetCombo.Size = New System.Drawing.Size(58, 21)
        Me.TargetCombo.TabIndex = 8
        '
        'FormatCombo
        '
        Me.Grade3Days.SetIndex(Me.FormatCombo, CType(6, Short))
        Me.FormatCombo.Location = New System.Drawing.Point(394, 60)
        Me.FormatCombo.Name = "FormatCombo"
        Me.FormatCombo.Size = New System.Drawing.Size(58, 21)
        Me.FormatCombo.TabIndex = 9
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Controls.Add(Me.ClassCombo)
        Me.DetailsGroup.Controls.Add(Me.ExtraValue4)
        Me.DetailsGroup.Controls.Add(Me.CodeTextBox2)
        Me.DetailsGroup.Controls.Add(Me.TypeCombo)
        Me.DetailsGroup.Controls.Add(Me.ModeCombo)
        Me.DetailsGroup.Controls.Add(Me.RegionCombo)
        Me.DetailsGroup.Controls.Add(Me.StatusCombo)
        Me.DetailsGroup.Controls.Add(Me.LevelCombo)
        Me.DetailsGroup.Controls.Add(Me.GroupCombo2)
        Me.DetailsGroup.Controls.Add(Me.OwnerCombo)
        Me.DetailsGroup.Location = New System.Drawing.Point(490, 160)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Size = New System.Drawing.Size(470, 100)
        Me.DetailsGroup.TabIndex = 8
        Me.DetailsGroup.Text = "4. Sınıflar için"
        '
        'ClassCombo
        '
        Me.ClassCombo.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50"})
        Me.ClassCombo.Location = New System.Drawing.Point(10, 20)
        Me.ClassCombo.Name = "ClassCombo"
        Me.ClassCombo.Size = New System.Drawing.Size(60, 21)
        Me.ClassCombo.TabIndex = 0
        '
        'ExtraValue4
        '
        Me.ExtraValue4.Location = New System.Drawing.Point(80, 20)
        Me.ExtraValue4.Name = "ExtraValue4"
        Me.ExtraValue4.Size = New System.Drawing.Size(60, 20)
        Me.ExtraValue4.TabIndex = 1
        '
        'CodeTextBox2
        '
        Me.CodeTextBox2.Location = New System.Drawing.Point(150, 20)
        Me.CodeTextBox2.Name = "CodeTextBox2"
        Me.CodeTextBox2.Size = New System.Drawing.Size(300, 20)
        Me.CodeTextBox2.TabIndex = 2
        '
        'TypeCombo
        '
        Me.Grade4Days.SetIndex(Me.TypeCombo, CType(0, Short))
        Me.TypeCombo.Location = New System.Drawing.Point(10, 60)
        Me.TypeCombo.Name = "TypeCombo"
        Me.TypeCombo.Size = New System.Drawing.Size(58, 21)
        Me.TypeCombo.TabIndex = 3
        '
        'ModeCombo
        '
        Me.Grade4Days.SetIndex(Me.ModeCombo, CType(1, Short))
        Me.ModeCombo.Location = New System.Drawing.Point(74, 60)
        Me.ModeCombo.Name = "ModeCombo"
        Me.ModeCombo.Size = New System.Drawing.Size(58, 21)
        Me.ModeCombo.TabIndex = 4
        '
        'RegionCombo
        '
        Me.Grade4Days.SetIndex(Me.RegionCombo, CType(2, Short))
        Me.RegionCombo.Location = New System.Drawing.Point(138, 60)
        Me.RegionCombo.Name = "RegionCombo"
        Me.RegionCombo.Size = New System.Drawing.Size(58, 21)
        Me.RegionCombo.TabIndex = 5
        '
        'StatusCombo
        '
        Me.Grade4Days.SetIndex(Me.StatusCombo, CType(3, Short))
        Me.StatusCombo.Location = New System.Drawing.Point(202, 60)
        Me.StatusCombo.Name = "StatusCombo"
        Me.StatusCombo.Size = New System.Drawing.Size(58, 21)
        Me.StatusCombo.TabIndex = 6
        '
        'LevelCombo
        '
        Me.Grade4Days.SetIndex(Me.LevelCombo, CType(4, Short))
        Me.LevelCombo.Location = New System.Drawing.Point(266, 60)
        Me.LevelCombo.Name = "LevelCombo"
        Me.LevelCombo.Size = New System.Drawing.Size(58, 21)
        Me.LevelCombo.TabIndex = 7
        '
        'GroupCombo2
        '
        Me.Grade4Days.SetIndex(Me.GroupCombo2, CType(5, Short))
        Me.GroupCombo2.Location = New System.Drawing.Point(330, 60)
        Me.GroupCombo2.Name = "GroupCombo2"
        Me.GroupCombo2.Size = New System.Drawing.Size(58, 21)
        Me.GroupCombo2.TabIndex = 8
        '
        'OwnerCombo
        '
        Me.Grade4Days.SetIndex(Me.OwnerCombo, CType(6, Short))
        Me.OwnerCombo.Location = New System.Drawing.Point(394, 60)
        Me.OwnerCombo.Name = "OwnerCombo"
        Me.OwnerCombo.Size = New System.Drawing.Size(58, 21)
        Me.OwnerCombo.TabIndex = 9
        '
        'SaveCourseButton
        '
        Me.SaveCourseButton.Location = New System.Drawing.Point(10, 290)
        Me.SaveCourseButton.Name = "SaveCourseButton"
        Me.SaveCourseButton.Size = New System.Drawing.Size(90, 23)
        Me.SaveCourseButton.TabIndex = 9
        Me.SaveCourseButton.Text = "Ekle"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(105, 290)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(90, 23)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.Text = "Güncelle"
        '
        'aeu
        '
        Me.aeu.Location = New System.Drawing.Point(200, 290)
        Me.aeu.Name = "aeu"
        Me.aeu.Size = New System.Drawing.Size(90, 23)
        Me.aeu.TabIndex = 11
        Me.aeu.Text = "Sil"
        '
        'ApplyButton4
        '
        Me.ApplyButton4.Location = New System.Drawing.Point(295, 290)
        Me.ApplyButton4.Name = "ApplyButton4"
        Me.ApplyButton4.Size = New System.Drawing.Size(90, 23)
        Me.ApplyButton4.TabIndex = 12
        Me.ApplyButton4.Text = "Temizle"
        '
        'DeleteCoursesButton
        '
        Me.DeleteCoursesButton.Location = New System.Drawing.Point(390, 290)
        Me.DeleteCoursesButton.Name = "DeleteCoursesButton"
        Me.DeleteCoursesButton.Size = New System.Drawing.Size(150, 23)
        Me.DeleteCoursesButton.TabIndex = 13
        Me.DeleteCoursesButton.Text = "Bütün Dersleri Sil"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 344)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(976, 17)
        Me.Label6.TabIndex = 1
        '
        'AssignmentList2
        '
        Me.AssignmentList2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderOne, Me.ColumnHeaderTwo, Me.ColumnHeaderThree, Me.ColumnHeaderFour, Me.ColumnHeaderFive, Me.ColumnHeaderSix, Me.ColumnHeaderSeven, Me.ColumnHeaderEight, Me.ColumnHeaderNine, Me.ColumnHeaderTen, Me.ColumnHeaderEleven, Me.ColumnHeaderTwelve})
        Me.ColumnHeaderOne.Text = "Sıra"
        Me.ColumnHeaderTwo.Text = "Ders Adı"
        Me.ColumnHeaderTwo.Width = 130
        Me.ColumnHeaderThree.Text = "Kısa Adı"
        Me.ColumnHeaderThree.Width = 90
        Me.ColumnHeaderFour.Text = "Kod"
        Me.AssignmentList2.Location = New System.Drawing.Point(8, 364)
        Me.AssignmentList2.Name = "AssignmentList2"
        Me.AssignmentList2.Size = New System.Drawing.Size(976, 278)
        Me.AssignmentList2.TabIndex = 2
        Me.AssignmentList2.View = System.Windows.Forms.View.Details
        '
        'TeacherComboBox
        '
        Me.TeacherComboBox.Location = New System.Drawing.Point(8, 8)
        Me.TeacherComboBox.Name = "TeacherComboBox"
        Me.TeacherComboBox.Size = New System.Drawing.Size(250, 21)
        Me.TeacherComboBox.TabIndex = 0
        '
        'OptionCheckBox1
        '
        Me.OptionCheckBox1.Location = New System.Drawing.Point(270, 8)
        Me.OptionCheckBox1.Name = "OptionCheckBox1"
        Me.OptionCheckBox1.Size = New System.Drawing.Size(105, 24)
        Me.OptionCheckBox1.Text = "Dersi göster"
        Me.OptionCheckBox1.TabIndex = 1
        '
        'OptionCheckBox2
        '
        Me.OptionCheckBox2.Location = New System.Drawing.Point(380, 8)
        Me.OptionCheckBox2.Name = "OptionCheckBox2"
        Me.OptionCheckBox2.Size = New System.Drawing.Size(115, 24)
        Me.OptionCheckBox2.Text = "Şubeyi göster"
        Me.OptionCheckBox2.TabIndex = 2
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(500, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(130, 17)
        Me.Label23.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(640, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(220, 17)
        Me.Label22.TabIndex = 4
        '
        'CountStatusLabel
        '
        Me.CountStatusLabel.Location = New System.Drawing.Point(870, 8)
        Me.CountStatusLabel.Name = "CountStatusLabel"
        Me.CountStatusLabel.Size = New System.Drawing.Size(30, 17)
        Me.CountStatusLabel.TabIndex = 5
        '
        'anc
        '
        Me.anc.Controls.Add(Me.Label16)
        Me.anc.Controls.Add(Me.apl)
        Me.anc.Controls.Add(Me.apm)
        Me.anc.Controls.Add(Me.apn)
        Me.anc.Controls.Add(Me.apo)
        Me.anc.Controls.Add(Me.app)
        Me.anc.Controls.Add(Me.apq)
        Me.anc.Controls.Add(Me.apr)
        Me.anc.Controls.Add(Me.aps)
        Me.anc.Controls.Add(Me.aqx)
        Me.anc.Controls.Add(Me.apu)
        Me.anc.Controls.Add(Me.apv)
        Me.anc.Controls.Add(Me.apw)
        Me.anc.Controls.Add(Me.apx)
        Me.anc.Location = New System.Drawing.Point(8, 36)
        Me.anc.Name = "anc"
        Me.anc.Size = New System.Drawing.Size(720, 610)
        Me.anc.TabIndex = 6
        ' The 50 hour buttons of ButtonGroup, 1 to 50: button day * 10 + period + 1 sits in the
        ' day's column and the period's row.
        For index As Short = 1 To 50
            Dim hourButton As New System.Windows.Forms.Button()
            hourButton.Location = New System.Drawing.Point(90 + ((index - 1) \ 10) * 124, 30 + ((index - 1) Mod 10) * 58)
            hourButton.Name = "ButtonGroup_" & index
            hourButton.Size = New System.Drawing.Size(120, 54)
            hourButton.TabIndex = 14 + index
            Me.ButtonGroup.SetIndex(hourButton, index)
            Me.anc.Controls.Add(hourButton)
        Next
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(90, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 17)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Pazartesi"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'apl
        '
        Me.apl.Location = New System.Drawing.Point(0, 30)
        Me.apl.Name = "apl"
        Me.apl.Size = New System.Drawing.Size(84, 54)
        Me.apl.TabIndex = 1
        Me.apl.Text = "1. Saat"
        '
        'apm
        '
        Me.apm.Location = New System.Drawing.Point(0, 88)
        Me.apm.Name = "apm"
        Me.apm.Size = New System.Drawing.Size(84, 54)
        Me.apm.TabIndex = 2
        Me.apm.Text = "2. Saat"
        '
        'apn
        '
        Me.apn.Location = New System.Drawing.Point(0, 146)
        Me.apn.Name = "apn"
        Me.apn.Size = New System.Drawing.Size(84, 54)
        Me.apn.TabIndex = 3
        Me.apn.Text = "3. Saat"
        '
        'apo
        '
        Me.apo.Location = New System.Drawing.Point(0, 204)
        Me.apo.Name = "apo"
        Me.apo.Size = New System.Drawing.Size(84, 54)
        Me.apo.TabIndex = 4
        Me.apo.Text = "4. Saat"
        '
        'app
        '
        Me.app.Location = New System.Drawing.Point(0, 262)
        Me.app.Name = "app"
        Me.app.Size = New System.Drawing.Size(84, 54)
        Me.app.TabIndex = 5
        Me.app.Text = "5. Saat"
        '
        'apq
        '
        Me.apq.Location = New System.Drawing.Point(0, 320)
        Me.apq.Name = "apq"
        Me.apq.Size = New System.Drawing.Size(84, 54)
        Me.apq.TabIndex = 6
        Me.apq.Text = "6. Saat"
        '
        'apr
        '
        Me.apr.Location = New System.Drawing.Point(0, 378)
        Me.apr.Name = "apr"
        Me.apr.Size = New System.Drawing.Size(84, 54)
        Me.apr.TabIndex = 7
        Me.apr.Text = "7. Saat"
        '
        'aps
        '
        Me.aps.Location = New System.Drawing.Point(0, 436)
        Me.aps.Name = "aps"
        Me.aps.Size = New System.Drawing.Size(84, 54)
        Me.aps.TabIndex = 8
        Me.aps.Text = "8. Saat"
        '
        'aqx
        '
        Me.aqx.Location = New System.Drawing.Point(0, 494)
        Me.aqx.Name = "aqx"
        Me.aqx.Size = New System.Drawing.Size(84, 54)
        Me.aqx.TabIndex = 9
        Me.aqx.Text = "9. Saat"
        '
        'apu
        '
        Me.apu.Location = New System.Drawing.Point(214, 0)
        Me.apu.Name = "apu"
        Me.apu.Size = New System.Drawing.Size(120, 26)
        Me.apu.TabIndex = 10
        Me.apu.Text = "Salı"
        '
        'apv
        '
        Me.apv.Location = New System.Drawing.Point(338, 0)
        Me.apv.Name = "apv"
        Me.apv.Size = New System.Drawing.Size(120, 26)
        Me.apv.TabIndex = 11
        Me.apv.Text = "Çarşamba"
        '
        'apw
        '
        Me.apw.Location = New System.Drawing.Point(462, 0)
        Me.apw.Name = "apw"
        Me.apw.Size = New System.Drawing.Size(120, 26)
        Me.apw.TabIndex = 12
        Me.apw.Text = "Perşembe"
        '
        'apx
        '
        Me.apx.Location = New System.Drawing.Point(586, 0)
        Me.apx.Name = "apx"
        Me.apx.Size = New System.Drawing.Size(120, 26)
        Me.apx.TabIndex = 13
        Me.apx.Text = "Cuma"
        '
        'BranchComboBox2
        '
        Me.BranchComboBox2.Location = New System.Drawing.Point(8, 8)
        Me.BranchComboBox2.Name = "BranchComboBox2"
        Me.BranchComboBox2.Size = New System.Drawing.Size(250, 21)
        Me.BranchComboBox2.TabIndex = 0
        '
        'OptionCheckBox3
        '
        Me.OptionCheckBox3.Location = New System.Drawing.Point(270, 8)
        Me.OptionCheckBox3.Name = "OptionCheckBox3"
        Me.OptionCheckBox3.Size = New System.Drawing.Size(130, 24)
        Me.OptionCheckBox3.Text = "Öğretmeni göster"
        Me.OptionCheckBox3.TabIndex = 1
        '
        'OptionCheckBox4
        '
        Me.OptionCheckBox4.Location = New System.Drawing.Point(405, 8)
        Me.OptionCheckBox4.Name = "OptionCheckBox4"
        Me.OptionCheckBox4.Size = New System.Drawing.Size(105, 24)
        Me.OptionCheckBox4.Text = "Dersi göster"
        Me.OptionCheckBox4.TabIndex = 2
        '
        'BranchReportButton
        '
        Me.BranchReportButton.Location = New System.Drawing.Point(520, 6)
        Me.BranchReportButton.Name = "BranchReportButton"
        Me.BranchReportButton.Size = New System.Drawing.Size(120, 23)
        Me.BranchReportButton.TabIndex = 3
        Me.BranchReportButton.Text = "Şube Raporu"
        '
        'agv
        '
        Me.agv.Controls.Add(Me.Label17)
        Me.agv.Controls.Add(Me.SlotToggleButton)
        Me.agv.Controls.Add(Me.aqe)
        Me.agv.Controls.Add(Me.aqf)
        Me.agv.Controls.Add(Me.PeriodButton3)
        Me.agv.Controls.Add(Me.PeriodButton4)
        Me.agv.Controls.Add(Me.PeriodButton5)
        Me.agv.Controls.Add(Me.PeriodButton6)
        Me.agv.Controls.Add(Me.PeriodButton7)
        Me.agv.Controls.Add(Me.PeriodButton8)
        Me.agv.Controls.Add(Me.PeriodButton9)
        Me.agv.Controls.Add(Me.apz)
        Me.agv.Controls.Add(Me.aqa)
        Me.agv.Controls.Add(Me.aqb)
        Me.agv.Controls.Add(Me.aqc)
        Me.agv.Location = New System.Drawing.Point(8, 36)
        Me.agv.Name = "agv"
        Me.agv.Size = New System.Drawing.Size(720, 610)
        Me.agv.TabIndex = 4
        ' The 50 hour buttons of SlotButtons, 1 to 50: button day * 10 + period + 1 sits in the
        ' day's column and the period's row.
        For index As Short = 1 To 50
            Dim hourButton As New System.Windows.Forms.Button()
            hourButton.Location = New System.Drawing.Point(90 + ((index - 1) \ 10) * 124, 30 + ((index - 1) Mod 10) * 58)
            hourButton.Name = "SlotButtons_" & index
            hourButton.Size = New System.Drawing.Size(120, 54)
            hourButton.TabIndex = 15 + index
            Me.SlotButtons.SetIndex(hourButton, index)
            Me.agv.Controls.Add(hourButton)
        Next
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(90, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 17)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Pazartesi"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SlotToggleButton
        '
        Me.SlotToggleButton.Location = New System.Drawing.Point(0, 30)
        Me.SlotToggleButton.Name = "SlotToggleButton"
        Me.SlotToggleButton.Size = New System.Drawing.Size(84, 54)
        Me.SlotToggleButton.TabIndex = 1
        Me.SlotToggleButton.Text = "1. Saat"
        '
        'aqe
        '
        Me.aqe.Location = New System.Drawing.Point(0, 88)
        Me.aqe.Name = "aqe"
        Me.aqe.Size = New System.Drawing.Size(84, 54)
        Me.aqe.TabIndex = 2
        Me.aqe.Text = "2. Saat"
        '
        'aqf
        '
        Me.aqf.Location = New System.Drawing.Point(0, 146)
        Me.aqf.Name = "aqf"
        Me.aqf.Size = New System.Drawing.Size(84, 54)
        Me.aqf.TabIndex = 3
        Me.aqf.Text = "3. Saat"
        '
        'PeriodButton3
        '
        Me.PeriodButton3.Location = New System.Drawing.Point(0, 204)
        Me.PeriodButton3.Name = "PeriodButton3"
        Me.PeriodButton3.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton3.TabIndex = 4
        Me.PeriodButton3.Text = "4. Saat"
        '
        'PeriodButton4
        '
        Me.PeriodButton4.Location = New System.Drawing.Point(0, 262)
        Me.PeriodButton4.Name = "PeriodButton4"
        Me.PeriodButton4.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton4.TabIndex = 5
        Me.PeriodButton4.Text = "5. Saat"
        '
        'PeriodButton5
        '
        Me.PeriodButton5.Location = New System.Drawing.Point(0, 320)
        Me.PeriodButton5.Name = "PeriodButton5"
        Me.PeriodButton5.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton5.TabIndex = 6
        Me.PeriodButton5.Text = "6. Saat"
        '
        'PeriodButton6
        '
        Me.PeriodButton6.Location = New System.Drawing.Point(0, 378)
        Me.PeriodButton6.Name = "PeriodButton6"
        Me.PeriodButton6.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton6.TabIndex = 7
        Me.PeriodButton6.Text = "7. Saat"
        '
        'PeriodButton7
        '
        Me.PeriodButton7.Location = New System.Drawing.Point(0, 436)
        Me.PeriodButton7.Name = "PeriodButton7"
        Me.PeriodButton7.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton7.TabIndex = 8
        Me.PeriodButton7.Text = "8. Saat"
        '
        'PeriodButton8
        '
        Me.PeriodButton8.Location = New System.Drawing.Point(0, 494)
        Me.PeriodButton8.Name = "PeriodButton8"
        Me.PeriodButton8.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton8.TabIndex = 9
        Me.PeriodButton8.Text = "9. Saat"
        '
        'PeriodButton9
        '
        Me.PeriodButton9.Location = New System.Drawing.Point(0, 552)
        Me.PeriodButton9.Name = "PeriodButton9"
        Me.PeriodButton9.Size = New System.Drawing.Size(84, 54)
        Me.PeriodButton9.TabIndex = 10
        Me.PeriodButton9.Text = "10. Saat"
        '
        'apz
        '
        Me.apz.Location = New System.Drawing.Point(214, 0)
        Me.apz.Name = "apz"
        Me.apz.Size = New System.Drawing.Size(120, 26)
        Me.apz.TabIndex = 11
        Me.apz.Text = "Salı"
        '
        'aqa
        '
        Me.aqa.Location = New System.Drawing.Point(338, 0)
        Me.aqa.Name = "aqa"
        Me.aqa.Size = New System.Drawing.Size(120, 26)
        Me.aqa.TabIndex = 12
        Me.aqa.Text = "Çarşamba"
        '
        'aqb
        '
        Me.aqb.Location = New System.Drawing.Point(462, 0)
        Me.aqb.Name = "aqb"
        Me.aqb.Size = New System.Drawing.Size(120, 26)
        Me.aqb.TabIndex = 13
        Me.aqb.Text = "Perşembe"
        '
        'aqc
        '
        Me.aqc.Location = New System.Drawing.Point(586, 0)
        Me.aqc.Name = "aqc"
        Me.aqc.Size = New System.Drawing.Size(120, 26)
        Me.aqc.TabIndex = 14
        Me.aqc.Text = "Cuma"
        '
        'FourthGroupBox
        '
        Me.FourthGroupBox.Controls.Add(Me.Label13)
        Me.FourthGroupBox.Controls.Add(Me.ClassComboBox)
        Me.FourthGroupBox.Controls.Add(Me.Label14)
        Me.FourthGroupBox.Controls.Add(Me.CourseComboBox)
        Me.FourthGroupBox.Controls.Add(Me.Label15)
        Me.FourthGroupBox.Controls.Add(Me.ComboBox2)
        Me.FourthGroupBox.Controls.Add(Me.SlotList)
        Me.FourthGroupBox.Controls.Add(Me.agc)
        Me.FourthGroupBox.Controls.Add(Me.AssignTeacherButton)
        Me.FourthGroupBox.Controls.Add(Me.agb)
        Me.FourthGroupBox.Controls.Add(Me.ProgressButton)
        Me.FourthGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.FourthGroupBox.Name = "FourthGroupBox"
        Me.FourthGroupBox.Size = New System.Drawing.Size(380, 330)
        Me.FourthGroupBox.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Öğretmen"
        '
        'ClassComboBox
        '
        Me.ClassComboBox.Location = New System.Drawing.Point(105, 20)
        Me.ClassComboBox.Name = "ClassComboBox"
        Me.ClassComboBox.Size = New System.Drawing.Size(260, 21)
        Me.ClassComboBox.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 17)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Ders"
        '
        'CourseComboBox
        '
        Me.CourseComboBox.Location = New System.Drawing.Point(105, 48)
        Me.CourseComboBox.Name = "CourseComboBox"
        Me.CourseComboBox.Size = New System.Drawing.Size(260, 21)
        Me.CourseComboBox.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 17)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Ders Sayısı"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(105, 76)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox2.TabIndex = 5
        '
        'SlotList
        '
        Me.SlotList.CheckBoxes = True
        Me.SlotList.Location = New System.Drawing.Point(10, 104)
        Me.SlotList.Name = "SlotList"
        Me.SlotList.Size = New System.Drawing.Size(355, 180)
        Me.SlotList.TabIndex = 6
        Me.SlotList.View = System.Windows.Forms.View.List
        '
        'agc
        '
        Me.agc.Location = New System.Drawing.Point(10, 292)
        Me.agc.Name = "agc"
        Me.agc.Size = New System.Drawing.Size(85, 23)
        Me.agc.TabIndex = 7
        Me.agc.Text = "Ekle"
        '
        'AssignTeacherButton
        '
        Me.AssignTeacherButton.Location = New System.Drawing.Point(100, 292)
        Me.AssignTeacherButton.Name = "AssignTeacherButton"
        Me.AssignTeacherButton.Size = New System.Drawing.Size(85, 23)
        Me.AssignTeacherButton.TabIndex = 8
        Me.AssignTeacherButton.Text = "Güncelle"
        '
        'agb
        '
        Me.agb.Location = New System.Drawing.Point(190, 292)
        Me.agb.Name = "agb"
        Me.agb.Size = New System.Drawing.Size(85, 23)
        Me.agb.TabIndex = 9
        Me.agb.Text = "Sil"
        '
        'ProgressButton
        '
        Me.ProgressButton.Location = New System.Drawing.Point(280, 292)
        Me.ProgressButton.Name = "ProgressButton"
        Me.ProgressButton.Size = New System.Drawing.Size(85, 23)
        Me.ProgressButton.Text = "Son atama"
        Me.ProgressButton.TabIndex = 10
        '
        'AssignmentTotalLabel
        '
        Me.AssignmentTotalLabel.Location = New System.Drawing.Point(8, 344)
        Me.AssignmentTotalLabel.Name = "AssignmentTotalLabel"
        Me.AssignmentTotalLabel.Size = New System.Drawing.Size(380, 17)
        Me.AssignmentTotalLabel.TabIndex = 1
        '
        'AssignedCountLabel
        '
        Me.AssignedCountLabel.Location = New System.Drawing.Point(8, 366)
        Me.AssignedCountLabel.Name = "AssignedCountLabel"
        Me.AssignedCountLabel.Size = New System.Drawing.Size(380, 17)
        Me.AssignedCountLabel.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 388)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(380, 60)
        Me.Label18.TabIndex = 3
        '
        'AssignmentList
        '
        Me.AssignmentList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FifthColumnHeader, Me.SixthColumnHeader, Me.SeventhColumnHeader, Me.EighthColumnHeader, Me.NinthColumnHeader, Me.TenthColumnHeader, Me.EleventhColumnHeader})
        Me.FifthColumnHeader.Text = "Sıra"
        Me.SixthColumnHeader.Text = "Öğretmen"
        Me.SixthColumnHeader.Width = 130
        Me.SeventhColumnHeader.Text = "Ders"
        Me.SeventhColumnHeader.Width = 100
        Me.EighthColumnHeader.Text = "Ders Sayısı"
        Me.EighthColumnHeader.Width = 90
        Me.NinthColumnHeader.Text = "Kod"
        Me.NinthColumnHeader.Width = 100
        Me.TenthColumnHeader.Text = "Toplam Saat"
        Me.TenthColumnHeader.Width = 90
        Me.EleventhColumnHeader.Text = "İkili Öbek"
        Me.EleventhColumnHeader.Width = 90
        Me.AssignmentList.Location = New System.Drawing.Point(396, 8)
        Me.AssignmentList.Name = "AssignmentList"
        Me.AssignmentList.Size = New System.Drawing.Size(588, 634)
        Me.AssignmentList.TabIndex = 4
        Me.AssignmentList.View = System.Windows.Forms.View.Details
        '
        'TeachersReportButton
        '
        Me.TeachersReportButton.Location = New System.Drawing.Point(8, 8)
        Me.TeachersReportButton.Name = "TeachersReportButton"
        Me.TeachersReportButton.Size = New System.Drawing.Size(200, 23)
        Me.TeachersReportButton.TabIndex = 0
        Me.TeachersReportButton.Text = "Öğretmenler"
        '
        'BranchesReportButton
        '
        Me.BranchesReportButton.Location = New System.Drawing.Point(8, 37)
        Me.BranchesReportButton.Name = "BranchesReportButton"
        Me.BranchesReportButton.Size = New System.Drawing.Size(200, 23)
        Me.BranchesReportButton.TabIndex = 1
        Me.BranchesReportButton.Text = "Şubeler"
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(8, 8)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(200, 23)
        Me.ExportButton.TabIndex = 0
        Me.ExportButton.Text = "Dışa Aktar"
        '
        'GroupLabelOne
        '
        Me.GroupLabelOne.Location = New System.Drawing.Point(8, 11)
        Me.GroupLabelOne.Name = "GroupLabelOne"
        Me.GroupLabelOne.Size = New System.Drawing.Size(120, 17)
        Me.GroupLabelOne.TabIndex = 0
        Me.GroupLabelOne.Text = "Güncel parola"
        '
        'CurrentPasswordBox
        '
        Me.CurrentPasswordBox.Location = New System.Drawing.Point(135, 8)
        Me.CurrentPasswordBox.Name = "CurrentPasswordBox"
        Me.CurrentPasswordBox.Size = New System.Drawing.Size(200, 20)
        Me.CurrentPasswordBox.TabIndex = 1
        '
        'GroupLabelTwo
        '
        Me.GroupLabelTwo.Location = New System.Drawing.Point(8, 39)
        Me.GroupLabelTwo.Name = "GroupLabelTwo"
        Me.GroupLabelTwo.Size = New System.Drawing.Size(120, 17)
        Me.GroupLabelTwo.TabIndex = 2
        Me.GroupLabelTwo.Text = "Yeni parola"
        '
        'NameTextBox2
        '
        Me.NameTextBox2.Location = New System.Drawing.Point(135, 36)
        Me.NameTextBox2.Name = "NameTextBox2"
        Me.NameTextBox2.Size = New System.Drawing.Size(200, 20)
        Me.NameTextBox2.TabIndex = 3
        '
        'GroupLabelThree
        '
        Me.GroupLabelThree.Location = New System.Drawing.Point(8, 67)
        Me.GroupLabelThree.Name = "GroupLabelThree"
        Me.GroupLabelThree.Size = New System.Drawing.Size(120, 17)
        Me.GroupLabelThree.TabIndex = 4
        Me.GroupLabelThree.Text = "Yeni parola"
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(135, 64)
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.Size = New System.Drawing.Size(200, 20)
        Me.CodeTextBox.TabIndex = 5
        '
        'ErrorList
        '
        Me.ErrorList.Location = New System.Drawing.Point(8, 92)
        Me.ErrorList.Name = "ErrorList"
        Me.ErrorList.Size = New System.Drawing.Size(327, 100)
        Me.ErrorList.TabIndex = 6
        '
        'CancelButton2
        '
        Me.CancelButton2.Location = New System.Drawing.Point(235, 200)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(100, 23)
        Me.CancelButton2.TabIndex = 7
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(8, 8)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(150, 30)
        Me.StartButton.TabIndex = 0
        Me.StartButton.Text = "Başlat"
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(166, 8)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(150, 30)
        Me.ActionButton.TabIndex = 1
        Me.ActionButton.Text = "Dağıtımı Sıfırla"
        '
        'AssignmentProgress
        '
        Me.AssignmentProgress.Location = New System.Drawing.Point(8, 46)
        Me.AssignmentProgress.Name = "AssignmentProgress"
        Me.AssignmentProgress.Size = New System.Drawing.Size(976, 23)
        Me.AssignmentProgress.TabIndex = 2
        '
        'InfoPanel
        '
        Me.InfoPanel.Controls.Add(Me.InfoLabel1)
        Me.InfoPanel.Controls.Add(Me.AttemptsLabel)
        Me.InfoPanel.Controls.Add(Me.TitleLabel)
        Me.InfoPanel.Controls.Add(Me.ElapsedTimeLabel)
        Me.InfoPanel.Controls.Add(Me.SubtitleLabel)
        Me.InfoPanel.Controls.Add(Me.PendingCountLabel)
        Me.InfoPanel.Controls.Add(Me.DetailLabel)
        Me.InfoPanel.Location = New System.Drawing.Point(8, 76)
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Size = New System.Drawing.Size(480, 200)
        Me.InfoPanel.TabIndex = 3
        '
        'InfoLabel1
        '
        Me.InfoLabel1.Location = New System.Drawing.Point(0, 0)
        Me.InfoLabel1.Name = "InfoLabel1"
        Me.InfoLabel1.Size = New System.Drawing.Size(480, 17)
        Me.InfoLabel1.TabIndex = 0
        Me.InfoLabel1.Text = "Ders dağıtımı başlamadı."
        '
        'AttemptsLabel
        '
        Me.AttemptsLabel.Location = New System.Drawing.Point(0, 22)
        Me.AttemptsLabel.Name = "AttemptsLabel"
        Me.AttemptsLabel.Size = New System.Drawing.Size(200, 17)
        Me.AttemptsLabel.TabIndex = 1
        Me.AttemptsLabel.Text = "Deneme Sayısı"
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(210, 22)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(100, 17)
        Me.TitleLabel.TabIndex = 2
        '
        'ElapsedTimeLabel
        '
        Me.ElapsedTimeLabel.Location = New System.Drawing.Point(0, 44)
        Me.ElapsedTimeLabel.Name = "ElapsedTimeLabel"
        Me.ElapsedTimeLabel.Size = New System.Drawing.Size(200, 17)
        Me.ElapsedTimeLabel.TabIndex = 3
        Me.ElapsedTimeLabel.Text = "00:00:00"
        '
        'SubtitleLabel
        '
        Me.SubtitleLabel.Location = New System.Drawing.Point(0, 66)
        Me.SubtitleLabel.Name = "SubtitleLabel"
        Me.SubtitleLabel.Size = New System.Drawing.Size(100, 17)
        Me.SubtitleLabel.TabIndex = 4
        Me.SubtitleLabel.Text = "0"
        '
        'PendingCountLabel
        '
        Me.PendingCountLabel.Location = New System.Drawing.Point(110, 66)
        Me.PendingCountLabel.Name = "PendingCountLabel"
        Me.PendingCountLabel.Size = New System.Drawing.Size(100, 17)
        Me.PendingCountLabel.TabIndex = 5
        Me.PendingCountLabel.Text = "0"
        '
        'DetailLabel
        '
        Me.DetailLabel.Location = New System.Drawing.Point(220, 66)
        Me.DetailLabel.Name = "DetailLabel"
        Me.DetailLabel.Size = New System.Drawing.Size(100, 17)
        Me.DetailLabel.TabIndex = 6
        Me.DetailLabel.Text = "0"
        '
        'CheckConflictsCheckBox
        '
        Me.CheckConflictsCheckBox.Location = New System.Drawing.Point(500, 76)
        Me.CheckConflictsCheckBox.Name = "CheckConflictsCheckBox"
        Me.CheckConflictsCheckBox.Size = New System.Drawing.Size(180, 24)
        Me.CheckConflictsCheckBox.Text = "Çakışmaları denetle"
        Me.CheckConflictsCheckBox.TabIndex = 4
        '
        'OneCoursePerDayCheckBox
        '
        Me.OneCoursePerDayCheckBox.Location = New System.Drawing.Point(500, 104)
        Me.OneCoursePerDayCheckBox.Name = "OneCoursePerDayCheckBox"
        Me.OneCoursePerDayCheckBox.Size = New System.Drawing.Size(180, 24)
        Me.OneCoursePerDayCheckBox.Text = "Aynı ders günde bir kez"
        Me.OneCoursePerDayCheckBox.TabIndex = 5
        '
        'KeepBlocksWithinDayCheckBox
        '
        Me.KeepBlocksWithinDayCheckBox.Location = New System.Drawing.Point(500, 132)
        Me.KeepBlocksWithinDayCheckBox.Name = "KeepBlocksWithinDayCheckBox"
        Me.KeepBlocksWithinDayCheckBox.Size = New System.Drawing.Size(180, 24)
        Me.KeepBlocksWithinDayCheckBox.Text = "Ertesi güne sarkmasın"
        Me.KeepBlocksWithinDayCheckBox.TabIndex = 6
        '
        'OptionCheckBox5
        '
        Me.OptionCheckBox5.Location = New System.Drawing.Point(500, 160)
        Me.OptionCheckBox5.Name = "OptionCheckBox5"
        Me.OptionCheckBox5.Size = New System.Drawing.Size(180, 24)
        Me.OptionCheckBox5.Text = "Bitince ses çal"
        Me.OptionCheckBox5.TabIndex = 7
        '
        'InputTextBox1
        '
        Me.InputTextBox1.Location = New System.Drawing.Point(8, 290)
        Me.InputTextBox1.Name = "InputTextBox1"
        Me.InputTextBox1.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox1.TabIndex = 8
        '
        'InputTextBox2
        '
        Me.InputTextBox2.Location = New System.Drawing.Point(128, 290)
        Me.InputTextBox2.Name = "InputTextBox2"
        Me.InputTextBox2.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox2.TabIndex = 9
        '
        'InputTextBox3
        '
        Me.InputTextBox3.Location = New System.Drawing.Point(248, 290)
        Me.InputTextBox3.Name = "InputTextBox3"
        Me.InputTextBox3.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox3.TabIndex = 10
        '
        'InputTextBox4
        '
        Me.InputTextBox4.Location = New System.Drawing.Point(368, 290)
        Me.InputTextBox4.Name = "InputTextBox4"
        Me.InputTextBox4.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox4.TabIndex = 11
        '
        'InputTextBox5
        '
        Me.InputTextBox5.Location = New System.Drawing.Point(8, 318)
        Me.InputTextBox5.Name = "InputTextBox5"
        Me.InputTextBox5.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox5.TabIndex = 12
        '
        'InputTextBox6
        '
        Me.InputTextBox6.Location = New System.Drawing.Point(128, 318)
        Me.InputTextBox6.Name = "InputTextBox6"
        Me.InputTextBox6.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox6.TabIndex = 13
        '
        'InputTextBox7
        '
        Me.InputTextBox7.Location = New System.Drawing.Point(248, 318)
        Me.InputTextBox7.Name = "InputTextBox7"
        Me.InputTextBox7.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox7.TabIndex = 14
        '
        'InputTextBox8
        '
        Me.InputTextBox8.Location = New System.Drawing.Point(368, 318)
        Me.InputTextBox8.Name = "InputTextBox8"
        Me.InputTextBox8.Size = New System.Drawing.Size(110, 20)
        Me.InputTextBox8.TabIndex = 15
        '
        'InputTextBox9
        '
        Me.InputTextBox9.Location = New System.Drawing.Point(8, 350)
        Me.InputTextBox9.Name = "InputTextBox9"
        Me.InputTextBox9.Size = New System.Drawing.Size(470, 20)
        Me.InputTextBox9.TabIndex = 16
        '
        'SpanControl
        '
        Me.SpanControl.Location = New System.Drawing.Point(324, 8)
        Me.SpanControl.Name = "SpanControl"
        Me.SpanControl.Size = New System.Drawing.Size(100, 30)
        Me.SpanControl.TabIndex = 17
        '
        'dn
        '
        Me.dn.Location = New System.Drawing.Point(432, 8)
        Me.dn.Name = "dn"
        Me.dn.Size = New System.Drawing.Size(100, 30)
        Me.dn.TabIndex = 18
        '
        'df
        '
        Me.df.Location = New System.Drawing.Point(540, 8)
        Me.df.Name = "df"
        Me.df.Size = New System.Drawing.Size(100, 30)
        Me.df.TabIndex = 19
        '
        'CommenterNameBox
        '
        Me.CommenterNameBox.Location = New System.Drawing.Point(8, 8)
        Me.CommenterNameBox.Name = "CommenterNameBox"
        Me.CommenterNameBox.Size = New System.Drawing.Size(200, 20)
        Me.CommenterNameBox.TabIndex = 0
        '
        'CommenterSurnameBox
        '
        Me.CommenterSurnameBox.Location = New System.Drawing.Point(216, 8)
        Me.CommenterSurnameBox.Name = "CommenterSurnameBox"
        Me.CommenterSurnameBox.Size = New System.Drawing.Size(200, 20)
        Me.CommenterSurnameBox.TabIndex = 1
        '
        'CommenterTitleBox
        '
        Me.CommenterTitleBox.Location = New System.Drawing.Point(8, 36)
        Me.CommenterTitleBox.Name = "CommenterTitleBox"
        Me.CommenterTitleBox.Size = New System.Drawing.Size(408, 20)
        Me.CommenterTitleBox.TabIndex = 2
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(8, 64)
        Me.CommentTextBox.Name = "CommentTextBox"
        Me.CommentTextBox.Multiline = True
        Me.CommentTextBox.Size = New System.Drawing.Size(408, 200)
        Me.CommentTextBox.TabIndex = 3
        '
        'SendCommentButton
        '
        Me.SendCommentButton.Location = New System.Drawing.Point(316, 272)
        Me.SendCommentButton.Name = "SendCommentButton"
        Me.SendCommentButton.Size = New System.Drawing.Size(100, 23)
        Me.SendCommentButton.TabIndex = 4
        Me.SendCommentButton.Text = "Gönder"
        '
        'CommentBrowser
        '
        Me.CommentBrowser.Location = New System.Drawing.Point(424, 8)
        Me.CommentBrowser.Name = "CommentBrowser"
        Me.CommentBrowser.Size = New System.Drawing.Size(560, 634)
        Me.CommentBrowser.TabIndex = 5
        '
        'FirstVideoLink
        '
        Me.FirstVideoLink.Location = New System.Drawing.Point(8, 8)
        Me.FirstVideoLink.Name = "FirstVideoLink"
        Me.FirstVideoLink.Size = New System.Drawing.Size(400, 17)
        Me.FirstVideoLink.TabIndex = 0
        Me.FirstVideoLink.Text = "https://www.youtube.com/watch?v=jSVRtqdfW-g"
        '
        'ContactLink
        '
        Me.ContactLink.Location = New System.Drawing.Point(8, 30)
        Me.ContactLink.Name = "ContactLink"
        Me.ContactLink.Size = New System.Drawing.Size(400, 17)
        Me.ContactLink.TabIndex = 1
        Me.ContactLink.Text = "https://www.youtube.com/watch?v=nsV3fu9xWrI"
        '
        'HelpLinkLabel
        '
        Me.HelpLinkLabel.Location = New System.Drawing.Point(8, 52)
        Me.HelpLinkLabel.Name = "HelpLinkLabel"
        Me.HelpLinkLabel.Size = New System.Drawing.Size(400, 17)
        Me.HelpLinkLabel.TabIndex = 2
        Me.HelpLinkLabel.Text = "https://help.example/video"
        '
        'alq
        '
        Me.alq.Location = New System.Drawing.Point(8, 78)
        Me.alq.Name = "alq"
        Me.alq.Size = New System.Drawing.Size(200, 23)
        Me.alq.TabIndex = 3
        Me.alq.Text = "Güncelleme"
        '
        'alx
        '
        Me.alx.Location = New System.Drawing.Point(216, 78)
        Me.alx.Name = "alx"
        Me.alx.Size = New System.Drawing.Size(200, 23)
        Me.alx.TabIndex = 6
        Me.alx.Text = "Kullanım Bilgisi Gönder"
        '
        'PreviewBrowser
        '
        Me.PreviewBrowser.Location = New System.Drawing.Point(8, 110)
        Me.PreviewBrowser.Name = "PreviewBrowser"
        Me.PreviewBrowser.Size = New System.Drawing.Size(486, 532)
        Me.PreviewBrowser.TabIndex = 4
        Me.PreviewBrowser.Url = New System.Uri("http://timetable-app.example/version.aspx", System.UriKind.Absolute)
        '
        'FormBrowser
        '
        Me.FormBrowser.Location = New System.Drawing.Point(498, 110)
        Me.FormBrowser.Name = "FormBrowser"
        Me.FormBrowser.Size = New System.Drawing.Size(486, 532)
        Me.FormBrowser.TabIndex = 5
        '
        'DistributionTimer
        '
        Me.DistributionTimer.Interval = 1000
        '
        'TimetableForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "TimetableForm"
        Me.Text = "ALNENOR"
        CType(Me.SlotButtons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClassPeriodCombos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CategorySelectors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grade3Days, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grade4Days, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScheduleGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTab.ResumeLayout(False)
        Me.SecondTab.ResumeLayout(False)
        Me.ThirdTab.ResumeLayout(False)
        Me.FourthTab.ResumeLayout(False)
        Me.FifthTab.ResumeLayout(False)
        Me.SixthTab.ResumeLayout(False)
        Me.SeventhTab.ResumeLayout(False)
        Me.EighthTab.ResumeLayout(False)
        Me.NinthTab.ResumeLayout(False)
        Me.TenthTab.ResumeLayout(False)
        Me.EleventhTab.ResumeLayout(False)
        Me.TwelfthTab.ResumeLayout(False)
        Me.ThirteenthTab.ResumeLayout(False)
        Me.FourteenthTab.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.SchedulePanel.ResumeLayout(False)
        Me.FifthGroupBox.ResumeLayout(False)
        Me.LoadTrigger.ResumeLayout(False)
        Me.ContactGroup.ResumeLayout(False)
        Me.AddressGroup.ResumeLayout(False)
        Me.PaymentGroup.ResumeLayout(False)
        Me.ActionsGroup.ResumeLayout(False)
        Me.Grade2Group.ResumeLayout(False)
        Me.Grade3Group.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.anc.ResumeLayout(False)
        Me.agv.ResumeLayout(False)
        Me.FourthGroupBox.ResumeLayout(False)
        Me.InfoPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
