' Sets up the timetable form. The constructor allocates two small RecordBatch arrays and a Single
' array, may record this form in the shared SharedInstance field, then builds the controls and
' calls ScheduleData.InitializeTables. The steps run in that order, so the arrays exist before any
' control is created, and the table setup runs only once the control fields are filled. Dispose
' releases the Components container together with the form. The remaining members are the form's
' public controls, declared WithEvents so that event handlers bound to them follow each
' assignment.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The buffers and SharedInstance are set before InitializeComponent. Until that call every control
    ''' field below is Nothing, so no code placed before it may touch a control.
    ''' </summary>
    Sub New()
        ' MyBase.New runs the Form constructor first, so the base form exists before any field
        ' below is set.
        MyBase.New()

        ' Each of these arrays has an upper bound of 1, so it holds two slots, indexes 0 and 1,
        ' and both stay Nothing until filled elsewhere.
        SingleSlotScores = New ScheduleData.RecordBatch(1) {}
        PairSlotScores = New ScheduleData.RecordBatch(1) {}

        ' An upper bound of 10000 - 1 gives 10000 elements, indexes 0 to 9999, each starting at
        ' 0.0.
        AttemptPlacedCounts = New Single(10000 - 1) {}

        ' Only the first qualifying form is kept in SharedInstance; later instances leave it unchanged.
        ' If IsCreatingInstance is set, this form is taken as it is. Otherwise it is taken only when its own
        ' type declares the assembly's entry point.
        If SharedInstance Is Nothing Then
            If IsCreatingInstance Then
                ' This assignment happens before InitializeComponent, so SharedInstance can point
                ' at a form whose controls are still Nothing until this constructor finishes.
                SharedInstance = Me
            Else
                Try
                    ' EntryPoint is Nothing when the assembly has no entry point, which would
                    ' throw here. The empty Catch swallows that, and SharedInstance then stays Nothing.
                    If System.Reflection.Assembly.GetExecutingAssembly().EntryPoint.DeclaringType Is Me.GetType() Then SharedInstance = Me
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This runs after InitializeComponent and again for every TimetableForm constructed, not
        ' only for the one kept in SharedInstance.
        ScheduleData.InitializeTables()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call and False from the finalizer. Only in the
        ' first case are the managed components released, while the base Dispose at the end runs
        ' in both cases.
        If disposing Then
            If Not (Components Is Nothing) Then
                Components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Every control field is Public, so other code can read or replace it. Because each field is
    ''' WithEvents, assigning a new control moves any Handles-bound handlers to it, and assigning
    ''' Nothing detaches them.
    ''' </summary>
    Public WithEvents InfoLabel11 As System.Windows.Forms.Label
    Public WithEvents ApplyButton3 As System.Windows.Forms.Button
    Public WithEvents CancelButton4 As System.Windows.Forms.Button
    Public WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents MaxCourseCombo As System.Windows.Forms.ComboBox
    Public WithEvents AreaCombo As System.Windows.Forms.ComboBox
    Public WithEvents ClassNameBox As System.Windows.Forms.TextBox
    Public WithEvents FullNameBox As System.Windows.Forms.TextBox
    Public WithEvents CountLabel As System.Windows.Forms.Label
    Public WithEvents LogoPictureBox3 As System.Windows.Forms.PictureBox
    Public WithEvents InfoLabel12 As System.Windows.Forms.Label
    Public WithEvents NoteLabel3 As System.Windows.Forms.Label
    Public WithEvents ValueLabel2 As System.Windows.Forms.Label
    Public WithEvents UnitLabel2 As System.Windows.Forms.Label
    Public WithEvents HintLabel2 As System.Windows.Forms.Label
    Public WithEvents ApplyButton4 As System.Windows.Forms.Button
    Public WithEvents ExtraValue4 As System.Windows.Forms.TextBox
    Public WithEvents TypeCombo As System.Windows.Forms.ComboBox
    Public WithEvents ModeCombo As System.Windows.Forms.ComboBox
    Public WithEvents RegionCombo As System.Windows.Forms.ComboBox
    Public WithEvents StatusCombo As System.Windows.Forms.ComboBox
    Public WithEvents LevelCombo As System.Windows.Forms.ComboBox
    Public WithEvents GroupCombo2 As System.Windows.Forms.ComboBox
    Public WithEvents OwnerCombo As System.Windows.Forms.ComboBox
    Public WithEvents CodeTextBox2 As System.Windows.Forms.TextBox
    Public WithEvents ClassCombo As System.Windows.Forms.ComboBox
    Public WithEvents CaptionLabel As System.Windows.Forms.Label
    Public WithEvents SubtitleLabel3 As System.Windows.Forms.Label
    Public WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Public WithEvents ActivityHours As System.Windows.Forms.TextBox
    Public WithEvents CurrencyCombo As System.Windows.Forms.ComboBox
    Public WithEvents PeriodCombo As System.Windows.Forms.ComboBox
    Public WithEvents TermCombo As System.Windows.Forms.ComboBox
    Public WithEvents ChannelCombo As System.Windows.Forms.ComboBox
    Public WithEvents SourceCombo As System.Windows.Forms.ComboBox
    Public WithEvents TargetCombo As System.Windows.Forms.ComboBox
    Public WithEvents FormatCombo As System.Windows.Forms.ComboBox
    Public WithEvents Group2SummaryBox As System.Windows.Forms.TextBox
    Public WithEvents ClassComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents FooterLabel3 As System.Windows.Forms.Label
    Public WithEvents BannerLabel As System.Windows.Forms.Label
    Public WithEvents Grade3Group As System.Windows.Forms.GroupBox
    Public WithEvents ElectiveHours As System.Windows.Forms.TextBox
    Public WithEvents ClassCountComboBox As System.Windows.Forms.ComboBox
    Public WithEvents Group1SummaryBox As System.Windows.Forms.TextBox
    Public WithEvents ScopeCombo As System.Windows.Forms.ComboBox
    Public WithEvents RankCombo As System.Windows.Forms.ComboBox
    Public WithEvents WeightCombo As System.Windows.Forms.ComboBox
    Public WithEvents UnitCombo As System.Windows.Forms.ComboBox
    Public WithEvents RateCombo As System.Windows.Forms.ComboBox
    Public WithEvents BasisCombo As System.Windows.Forms.ComboBox
    Public WithEvents MethodCombo As System.Windows.Forms.ComboBox
    Public WithEvents ResultLabel As System.Windows.Forms.Label
    Public WithEvents TotalLabel As System.Windows.Forms.Label
    Public WithEvents Grade2Group As System.Windows.Forms.GroupBox
    Public WithEvents ExtraValue1 As System.Windows.Forms.TextBox
    Public WithEvents StyleCombo As System.Windows.Forms.ComboBox
    Public WithEvents KindCombo As System.Windows.Forms.ComboBox
    Public WithEvents OriginCombo As System.Windows.Forms.ComboBox
    Public WithEvents BucketCombo As System.Windows.Forms.ComboBox
    Public WithEvents ViewCombo As System.Windows.Forms.ComboBox
    Public WithEvents GradeCombo As System.Windows.Forms.ComboBox
    Public WithEvents SizeCombo As System.Windows.Forms.ComboBox
    Public WithEvents ClassScheduleSummaryBox As System.Windows.Forms.TextBox
    Public WithEvents ClassWeeklyHoursCombo As System.Windows.Forms.ComboBox
    Public WithEvents HeadingLabel As System.Windows.Forms.Label
    Public WithEvents SubheadingLabel As System.Windows.Forms.Label
    Public WithEvents ActionsGroup As System.Windows.Forms.GroupBox
    Public WithEvents InputGroup As System.Windows.Forms.GroupBox
    Public WithEvents CourseBox As System.Windows.Forms.TextBox
    Public WithEvents CourseName As System.Windows.Forms.TextBox
    Public WithEvents CourseCode As System.Windows.Forms.TextBox
End Class
