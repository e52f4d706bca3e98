' Declares the shared enums and plain-data structures that describe forms, their components and
' rules, and the current user, plus one module-level user record. The structures are value types
' with public fields, so assigning one copies its fields. Their ArrayList fields are references,
' so such copies share the same lists. Session.UserSession is a single shared field that any code
' in the project can read and write.
Namespace Classes
''' <summary>
''' Numbering starts at 1, so New is 1, Edit 2, and so on through InvokeBDGDoc at 22. A default
''' value of 0 matches no member.
''' </summary>
Public Enum OperationTypes
    [New] = 1
    Edit
    Delete
    [Exit]
    Save
    TempSave
    FinalSave
    Print
    Search
    View
    InvokeActiveX
    CallSp
    InvokeAccJournal
    Cancel
    ShowTracks
    ReturnToTempState
    SaveAndCallSp
    TempSaveAndCallSp
    FinalSaveAndCallSp
    InvokeEnterDoc
    InvokeExitDoc
    InvokeBDGDoc
End Enum

''' <summary>
''' View takes 0, and the rest count up to OtherCommand at 11. AllocateNumber then jumps to 21, so
''' 12 to 20 have no name.
''' </summary>
Public Enum FormRoles
    View
    [New]
    Edit
    Delete
    Search
    TempSave
    FinalSave
    BackToTempSave
    Save
    Print
    Events
    OtherCommand
    AllocateNumber = 21
End Enum

''' <summary>
''' The values run from Delete at 1 to BackToTempSave at 8, and 0 has no member.
''' </summary>
Public Enum FormEvents
    [Delete] = 1
    NewSave
    EditSave
    NewTempSave
    NewFinalSave
    EditTempSave
    EditFinalSave
    BackToTempSave
End Enum

''' <summary>
''' Two ranges: the Belrovio kinds run 1 to 13 and the standard kinds 1001 to 1007, with -1 for none. A
''' member added before Label takes 14.
''' </summary>
Public Enum ComponentTypes
    NullComponent = -1
    BelrovioDateControl = 1
    BelrovioMasterPicker
    BelrovioTimeControl
    BelrovioMasterPickerWithCheckBox
    BelrovioButton
    BelrovioMGRReportViewer
    BelrovioFormBuilderAndRunner
    BelrovioKGCreateWork
    BelrovioMasterScreen
    BelrovioInterval
    BelrovioMoney
    BelrovioRadioButton
    BelrovioFormPicker
    Label = 1001
    TextBox
    ComboBox
    Shape
    Form
    CheckBox
    MultiSelectListBox
End Enum

Public Enum RuleTypeEnum
    SP = 1
    Equation
End Enum

''' <summary>
''' Here adStateOpen is 0, which is also the value of a variable of this type that was never
''' assigned.
''' </summary>
Public Enum ADORecordSetStates
    adStateClosed = 1
    adStateOpen = 0
End Enum

Public Structure ComponentInformation
    Public Alignment As Integer
    Public CaptionID As Long
    Public Col As Integer
    Public ColSpan As Integer
    Public ColumnName As String
    Public ColumnType As String
    Public ComponentTypeID As Integer
    Public Container As String
    Public DefaultExpr As String
    Public DefaultValue As String
    Public Description As String
    Public Hint As String
    Public ID As Long
    Public IsIdentity As Boolean
    Public IsNullable As Boolean
    Public IsPrimaryKey As Boolean
    Public IsRTL As Boolean
    Public LanguageID As Integer
    Public Name As String
    Public OperationTypeID As Integer
    Public PropertyString As String
    Public Row As Integer
    Public RowSpan As Integer
    Public SequenceInWorkDesc As Integer
    Public TableColumnID As Long
    Public Visible As Boolean
    Public CorrespondingControl As Object
    Public CanVaryWidth As Boolean
    Public CanVaryHeight As Boolean
End Structure

Public Structure ComponentWebSize
    Public CellRow As Integer
    Public CellCol As Integer
    Public CellTop As Integer
    Public CellLeft As Integer
End Structure

''' <summary>
''' Rules and Components start as Nothing in a new FormInformation, so each list must be created
''' before items are added.
''' </summary>
Public Structure FormInformation
    Public FormTypeID As Long
    Public WhereClause As String
    Public LightColor As Color
    Public DarkColor As Color
    Public MidColor As Color
    Public ForeColor As Color
    Public TableName As String
    Public TableIsSecured As Boolean
    Public SystemID As Integer
    Public Rules As ArrayList
    Public RelForm As String
    Public FormName As String
    Public RowHeight As Integer
    Public ColWidth As Integer
    Public IsTempSave As Boolean
    Public NumOfPrimaryKeys As Long
    Public FormMode As Util.FormStatus
    Public Width As Integer
    Public Height As Integer
    Public ReportID As Long
    Public CodingMethodTypeID As Integer
    Public Components As ArrayList
End Structure

''' <summary>
''' A new RuleType has Type 0, which neither SP (1) nor Equation (2) matches.
''' </summary>
Public Structure RuleType
    Public Seq As Long
    Public Title As String
    Public Equation As String
    Public Type As RuleTypeEnum
End Structure

Public Structure UserInformation
    Public ID As Integer
    Public PositionID As Integer
    Public EmployeeID As Integer
    Public UserName As String
    Public PositionName As String
    Public EmployeeName As String
    Public ConnectionString As String
    Public OLEConnectionString As String
End Structure

''' <summary>
''' UserSession starts with every field at its default (0 or Nothing) until code assigns it.
''' </summary>
Public Module Session
    Public UserSession As UserInformation
End Module
End Namespace
