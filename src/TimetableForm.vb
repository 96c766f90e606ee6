' Declares the fields of a Windows Forms form whose members are spread over partial class files:
' the form's controls, and a region of private state made up of counters, flags, text, score
' arrays and integer weights. The WithEvents declarations let the class handle control events with
' Handles clauses. Apart from _maxHoursPerDay, no field has an initializer, so each starts at its
' type's default when the form is constructed: 0, False, Nothing, or an unallocated array. The two
' Shared fields exist once for the whole class, while every other field belongs to one form
' instance.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private Components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public and without WithEvents, so any code can reach it, but its events cannot be bound
    ''' through a Handles clause.
    ''' </summary>
    Public ToolTipHelp As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches the Handles-bound handlers from the
    ''' old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents KeepBlocksWithinDayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A CheckBoxArray from the VB6 compatibility library groups several check boxes under one
    ''' indexed collection, so a single handler can serve them all and tell them apart by index.
    ''' </summary>
    Friend WithEvents CheckBoxes As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    ''' <summary>
    ''' Declared without WithEvents, so menu events cannot be bound through Handles on this field.
    ''' </summary>
    Public MainMenu2 As System.Windows.Forms.MainMenu

#Region "Declare Variable"
    ''' <summary>
    ''' Shared, so one reference is kept for the whole class instead of one per form, and every
    ''' instance sees the same value.
    ''' </summary>
    Private Shared SharedInstance As TimetableForm
    ''' <summary>
    ''' Also Shared, and False until set, so any instance can read the flag that another instance
    ''' sets.
    ''' </summary>
    Private Shared IsCreatingInstance As Boolean
    Private Counter1 As Integer
    Private SkipUnassignedWarning As Boolean
    Private DebugAtomThreshold As Integer
    Private Text1 As String
    Private ShowBlockCounts As Boolean
    Private Flag4 As Boolean
    Private _pendingCount As Integer
    Private State1 As ScheduleData.StampedText
    Private Counter4 As Integer
    Private Text2 As String
    Private LogLine As String
    Private IsTraceLogEnabled As Boolean
    Private IsInPlacementChain As Boolean
    Private Counter5 As Integer
    ''' <summary>
    ''' Nothing until an array is assigned, so indexing it or reading its Length first throws
    ''' NullReferenceException; the same applies to PairSlotScores and AttemptPlacedCounts.
    ''' </summary>
    Private SingleSlotScores As ScheduleData.RecordBatch()
    Private PairSlotScores As ScheduleData.RecordBatch()
    ''' <summary>
    ''' Short holds -32,768 to 32,767. Under VB's default integer overflow checking, a result past
    ''' either end throws OverflowException instead of wrapping: 32,767 + 1 throws. The same applies
    ''' to ReplaceAttemptCount and Offset3.
    ''' </summary>
    Private ChainLogId As Short
    Private ShowStepDialogs As Boolean
    Private ShowChainMessages As Boolean
    Private UseCaseOneFallbacks As Boolean
    Private UseCaseTwoScenarios As Boolean
    Private Counter6 As Integer
    Private Counter7 As Integer
    Private UseExtraCaseOneFallbacks As Boolean
    Private UseShiftLessonPair As Boolean
    Private Text4 As String
    Private ReplaceAttemptCount As Short
    Private MaxRandomTries As Integer
    Private ChainLength As Integer
    Private Counter10 As Integer
    Private Counter11 As Integer
    Private Flag13 As Boolean
    Private Flag14 As Boolean
    ''' <summary>
    ''' Single arithmetic does not raise OverflowException: a result past the Single range becomes
    ''' infinity instead.
    ''' </summary>
    Private AttemptPlacedCounts As Single()
    Private Counter12 As Integer
    Private PendingBranchIndex As Integer
    Private _pendingMode As Integer
    Private Counter15 As Integer
    Private Counter16 As Integer
    Private MaxChainLength As Integer
    Private HidePlacementPrompts As Boolean
    Private HideSlotPrompt As Boolean
    Private Flag17 As Boolean
    Private Flag18 As Boolean
    Private HideRelocationPrompts As Boolean
    Private Flag20 As Boolean
    Private Flag21 As Boolean
    Private LessonLimitExceeded As Boolean
    Private Flag23 As Boolean
    Private KeepBlocksWithinDay As Boolean
    Private OneCoursePerDay As Boolean
    Private ElapsedSeconds As Integer
    Private IsAborted As Boolean
    Private IsStopRequested As Boolean
    Private Offset3 As Short
    Private Flag28 As Boolean
    Private Counter19 As Integer
    Private Text5 As String
    Private AttemptNumber As Integer
    Private BlockingLessonInfo As ScheduleData.CourseInfo
    ''' <summary>
    ''' The only field in the region with an initializer, so it holds 2 from construction onward.
    ''' Byte holds 0 to 255, so under default overflow checking 255 + 1 throws OverflowException,
    ''' and so does 0 - 1.
    ''' </summary>
    Private _maxHoursPerDay As Byte = 2
    Private Counter21 As Integer
    ''' <summary>
    ''' Each weight below starts at 0 until assigned, so a term multiplied by an unset weight adds
    ''' nothing to a sum.
    ''' </summary>
    Private LessonHoursWeight As Integer
    Private BranchDoubleHoursWeight As Integer
    Private TeacherSlackWeight As Integer
    ''' <summary>
    ''' Starts at 0. An integer division (the \ operator) or Mod by it before it is set throws
    ''' DivideByZeroException, while the / operator gives infinity or NaN.
    ''' </summary>
    Private ScoreDivisor As Integer
    Private CourseHoursWeight As Integer
    Private DoubleBlockWeight As Integer
    Private TeacherLoadWeight As Integer
    Private CourseBlocksWeight As Integer
    Private TeacherOpenHoursWeight As Integer
    Private Counter31 As Integer
    Private TeacherDoubleBlocksWeight As Integer
    Private Counter33 As Integer
    Private BranchOpenHoursWeight As Integer
    ''' <summary>
    ''' Integer holds about ±2.1 billion, and adding past either end throws OverflowException under
    ''' default checking, as with the Short fields.
    ''' </summary>
    Private StartingScore As Integer
    Private Counter36 As Integer
    Private Counter37 As Integer
    Private Counter38 As Integer
    Private Counter39 As Integer
    Private Counter40 As Integer
    Private Counter41 As Integer
    Private Counter42 As Integer
    Private Counter43 As Integer
    Private Counter44 As Integer
    Private Counter45 As Integer
    Private Counter46 As Integer
    Private Counter47 As Integer
    Private Counter48 As Integer
    Private Counter49 As Integer
    Private Flag29 As Boolean
#End Region
End Class
