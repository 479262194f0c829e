Namespace Global.iBell_Plus_Lib

    ''' <summary>
    ''' Editing state of the day bell panel. CurrentMode is -1 for nothing shown, 0 for a date, 1 for an
    ''' editable template day, 2 and 3 for a read-only day opened from a template week or term.
    ''' </summary>
    Public Class DayBellInfo
        Private objCellInfo As GridCellCoordinate
        Private objDayData As DayBellData
        Private ltRowList As List(Of DayGridData)
        Private ltRowListBackup As List(Of DayGridData)
        Private ltDeletedRows As List(Of IndexObjectBackup)
        Private objBackedupRow As DayGridData
        Private intCurrentMode As Integer
        Private dtCurrentDate As Date
        Private strCurrentName As String
        Private intModeInChange As Integer
        Private dtDateInChange As Date
        Private strNameInChange As String
        Private intSpecialBellID As Integer
        Private blnIsFull As Boolean
        Private blnIsChanged As Boolean
        Private blnIsReady As Boolean
        Private blnIsUpdated As Boolean
        Private blnIsBackedUp As Boolean
        Private blnIsDeleted As Boolean
        Private blnIsReadOnly As Boolean
        Private blnIsNewTemplateDay As Boolean
        Private blnSpecialEventApplied As Boolean

        Public Sub New()
            objCellInfo = New GridCellCoordinate
            objDayData = New DayBellData
            ltRowList = New List(Of DayGridData)
            ltRowListBackup = New List(Of DayGridData)
            ltDeletedRows = New List(Of IndexObjectBackup)
            intCurrentMode = -1
            intSpecialBellID = 1
        End Sub

        ''' <summary>
        ''' Cell positions in the grid
        ''' </summary>
        Public Property CellInfo() As GridCellCoordinate
            Get
                Return objCellInfo
            End Get
            Set(ByVal value As GridCellCoordinate)
                objCellInfo = value
            End Set
        End Property
        ''' <summary>
        ''' Key and stored value of the timetable shown
        ''' </summary>
        Public Property DayData() As DayBellData
            Get
                Return objDayData
            End Get
            Set(ByVal value As DayBellData)
                objDayData = value
            End Set
        End Property
        ''' <summary>
        ''' Rows bound to the grid, at most 300
        ''' </summary>
        Public Property RowList() As List(Of DayGridData)
            Get
                Return ltRowList
            End Get
            Set(ByVal value As List(Of DayGridData))
                ltRowList = value
            End Set
        End Property
        ''' <summary>
        ''' Rows kept before a special event
        ''' </summary>
        Public Property RowListBackup() As List(Of DayGridData)
            Get
                Return ltRowListBackup
            End Get
            Set(ByVal value As List(Of DayGridData))
                ltRowListBackup = value
            End Set
        End Property
        ''' <summary>
        ''' Deleted rows kept for undo
        ''' </summary>
        Public Property DeletedRows() As List(Of IndexObjectBackup)
            Get
                Return ltDeletedRows
            End Get
            Set(ByVal value As List(Of IndexObjectBackup))
                ltDeletedRows = value
            End Set
        End Property
        ''' <summary>
        ''' Row kept before its edit
        ''' </summary>
        Public Property BackedupRow() As DayGridData
            Get
                Return objBackedupRow
            End Get
            Set(ByVal value As DayGridData)
                objBackedupRow = value
            End Set
        End Property
        ''' <summary>
        ''' -1 none, 0 date, 1 template day, 2 or 3 read-only template day
        ''' </summary>
        Public Property CurrentMode() As Integer
            Get
                Return intCurrentMode
            End Get
            Set(ByVal value As Integer)
                intCurrentMode = value
            End Set
        End Property
        ''' <summary>
        ''' Date shown
        ''' </summary>
        Public Property CurrentDate() As Date
            Get
                Return dtCurrentDate
            End Get
            Set(ByVal value As Date)
                dtCurrentDate = value
            End Set
        End Property
        ''' <summary>
        ''' Template day shown
        ''' </summary>
        Public Property CurrentName() As String
            Get
                Return strCurrentName
            End Get
            Set(ByVal value As String)
                strCurrentName = value
            End Set
        End Property
        ''' <summary>
        ''' Mode of the timetable being left
        ''' </summary>
        Public Property ModeInChange() As Integer
            Get
                Return intModeInChange
            End Get
            Set(ByVal value As Integer)
                intModeInChange = value
            End Set
        End Property
        ''' <summary>
        ''' Date of the timetable being left
        ''' </summary>
        Public Property DateInChange() As Date
            Get
                Return dtDateInChange
            End Get
            Set(ByVal value As Date)
                dtDateInChange = value
            End Set
        End Property
        ''' <summary>
        ''' Template day being left
        ''' </summary>
        Public Property NameInChange() As String
            Get
                Return strNameInChange
            End Get
            Set(ByVal value As String)
                strNameInChange = value
            End Set
        End Property
        ''' <summary>
        ''' Next special event number "#n"
        ''' </summary>
        Public Property SpecialBellID() As Integer
            Get
                Return intSpecialBellID
            End Get
            Set(ByVal value As Integer)
                intSpecialBellID = value
            End Set
        End Property
        ''' <summary>
        ''' True at 300 bells
        ''' </summary>
        Public Property IsFull() As Boolean
            Get
                Return blnIsFull
            End Get
            Set(ByVal value As Boolean)
                blnIsFull = value
            End Set
        End Property
        ''' <summary>
        ''' True when a row is being edited
        ''' </summary>
        Public Property IsChanged() As Boolean
            Get
                Return blnIsChanged
            End Get
            Set(ByVal value As Boolean)
                blnIsChanged = value
            End Set
        End Property
        ''' <summary>
        ''' True when an edited row is ready to be processed
        ''' </summary>
        Public Property IsReady() As Boolean
            Get
                Return blnIsReady
            End Get
            Set(ByVal value As Boolean)
                blnIsReady = value
            End Set
        End Property
        ''' <summary>
        ''' True when the timetable has unsaved changes
        ''' </summary>
        Public Property IsUpdated() As Boolean
            Get
                Return blnIsUpdated
            End Get
            Set(ByVal value As Boolean)
                blnIsUpdated = value
            End Set
        End Property
        ''' <summary>
        ''' True when BackedupRow holds the row under edit
        ''' </summary>
        Public Property IsBackedUp() As Boolean
            Get
                Return blnIsBackedUp
            End Get
            Set(ByVal value As Boolean)
                blnIsBackedUp = value
            End Set
        End Property
        ''' <summary>
        ''' True after rows were deleted
        ''' </summary>
        Public Property IsDeleted() As Boolean
            Get
                Return blnIsDeleted
            End Get
            Set(ByVal value As Boolean)
                blnIsDeleted = value
            End Set
        End Property
        ''' <summary>
        ''' True when the timetable cannot be edited
        ''' </summary>
        Public Property IsReadOnly() As Boolean
            Get
                Return blnIsReadOnly
            End Get
            Set(ByVal value As Boolean)
                blnIsReadOnly = value
            End Set
        End Property
        ''' <summary>
        ''' True for a template day not stored yet
        ''' </summary>
        Public Property IsNewTemplateDay() As Boolean
            Get
                Return blnIsNewTemplateDay
            End Get
            Set(ByVal value As Boolean)
                blnIsNewTemplateDay = value
            End Set
        End Property
        ''' <summary>
        ''' True after a special event was added
        ''' </summary>
        Public Property SpecialEventApplied() As Boolean
            Get
                Return blnSpecialEventApplied
            End Get
            Set(ByVal value As Boolean)
                blnSpecialEventApplied = value
            End Set
        End Property
        ''' <summary>
        ''' Clears the change indicators once the changes are saved or discarded.
        ''' </summary>
        Public Sub ResetBlnIndicators()
            blnIsChanged = False
            blnIsReady = False
            blnIsUpdated = False
            blnIsBackedUp = False
            blnIsDeleted = False
            blnSpecialEventApplied = False
        End Sub
    End Class

    ''' <summary>
    ''' State of the Template tab. CurrentType is 1 day, 2 week, 3 term, -1 before a type is chosen.
    ''' ChangedType tells what changed: 1 day, 2 week grid, 3 term grid, 4 restored weeks.
    ''' </summary>
    Public Class TemplateDataState
        Private blnIsChanged As Boolean
        Private intChangedType As Integer
        Private intCurrentType As Integer
        Private intCurrentRowIndex As Integer
        Private objCurrentDataList As Object
        Private strDataBackup As String

        Public Sub New()
            intCurrentType = -1
            intCurrentRowIndex = -1
        End Sub

        ''' <summary>
        ''' True when the template shown has unsaved changes
        ''' </summary>
        Public Property IsChanged() As Boolean
            Get
                Return blnIsChanged
            End Get
            Set(ByVal value As Boolean)
                blnIsChanged = value
            End Set
        End Property
        ''' <summary>
        ''' What changed, 1 to 4
        ''' </summary>
        Public Property ChangedType() As Integer
            Get
                Return intChangedType
            End Get
            Set(ByVal value As Integer)
                intChangedType = value
            End Set
        End Property
        ''' <summary>
        ''' 1 day, 2 week, 3 term, -1 none
        ''' </summary>
        Public Property CurrentType() As Integer
            Get
                Return intCurrentType
            End Get
            Set(ByVal value As Integer)
                intCurrentType = value
            End Set
        End Property
        ''' <summary>
        ''' Row of the grid being edited
        ''' </summary>
        Public Property CurrentRowIndex() As Integer
            Get
                Return intCurrentRowIndex
            End Get
            Set(ByVal value As Integer)
                intCurrentRowIndex = value
            End Set
        End Property
        ''' <summary>
        ''' List bound to the template grid
        ''' </summary>
        Public Property CurrentDataList() As Object
            Get
                Return objCurrentDataList
            End Get
            Set(ByVal value As Object)
                objCurrentDataList = value
            End Set
        End Property
        ''' <summary>
        ''' Cell text before its edit
        ''' </summary>
        Public Property DataBackup() As String
            Get
                Return strDataBackup
            End Get
            Set(ByVal value As String)
                strDataBackup = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A term being set in the terms dialog. Settled is True once the change was accepted and not
    ''' saved yet.
    ''' </summary>
    Public Class TermUnderChange
        Private objUnderChangeTerm As TermGridData
        Private intUnderChangeTermNo As Integer
        Private dtUnderChangeTermStart As Date
        Private dtUnderChangeTermEnd As Date
        Private intRowIndex As Integer
        Private blnIsNewTerm As Boolean
        Private blnSettled As Boolean

        Public Sub New()
            intRowIndex = -1
        End Sub

        ''' <summary>
        ''' Grid row of the term
        ''' </summary>
        Public Property UnderChangeTerm() As TermGridData
            Get
                Return objUnderChangeTerm
            End Get
            Set(ByVal value As TermGridData)
                objUnderChangeTerm = value
            End Set
        End Property
        ''' <summary>
        ''' Term number
        ''' </summary>
        Public Property UnderChangeTermNo() As Integer
            Get
                Return intUnderChangeTermNo
            End Get
            Set(ByVal value As Integer)
                intUnderChangeTermNo = value
            End Set
        End Property
        ''' <summary>
        ''' Proposed first day
        ''' </summary>
        Public Property UnderChangeTermStart() As Date
            Get
                Return dtUnderChangeTermStart
            End Get
            Set(ByVal value As Date)
                dtUnderChangeTermStart = value
            End Set
        End Property
        ''' <summary>
        ''' Proposed last day
        ''' </summary>
        Public Property UnderChangeTermEnd() As Date
            Get
                Return dtUnderChangeTermEnd
            End Get
            Set(ByVal value As Date)
                dtUnderChangeTermEnd = value
            End Set
        End Property
        ''' <summary>
        ''' Row of the term in the grid, -1 for none
        ''' </summary>
        Public Property RowIndex() As Integer
            Get
                Return intRowIndex
            End Get
            Set(ByVal value As Integer)
                intRowIndex = value
            End Set
        End Property
        ''' <summary>
        ''' True for a term not in the grid yet
        ''' </summary>
        Public Property IsNewTerm() As Boolean
            Get
                Return blnIsNewTerm
            End Get
            Set(ByVal value As Boolean)
                blnIsNewTerm = value
            End Set
        End Property
        ''' <summary>
        ''' True when the change was accepted
        ''' </summary>
        Public Property Settled() As Boolean
            Get
                Return blnSettled
            End Get
            Set(ByVal value As Boolean)
                blnSettled = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A holiday being set in the holidays dialog. State is 0 for none, 1 for a new holiday, 2 for an
    ''' existing row edited; RowIndex -1 is no row.
    ''' </summary>
    Public Class HolidayUnderChange
        Private objRowBackup As HolidayGridData
        Private intState As Integer
        Private intRowIndex As Integer
        Private blnIsSettled As Boolean

        Public Sub New()
            intRowIndex = -1
        End Sub

        Public Sub New(ByVal objRow As HolidayGridData, ByVal intChangeState As Integer, ByVal intRow As Integer, ByVal blnSettled As Boolean)
            objRowBackup = objRow
            intState = intChangeState
            intRowIndex = intRow
            blnIsSettled = blnSettled
        End Sub

        ''' <summary>
        ''' The row before its edit
        ''' </summary>
        Public Property RowBackup() As HolidayGridData
            Get
                Return objRowBackup
            End Get
            Set(ByVal value As HolidayGridData)
                objRowBackup = value
            End Set
        End Property
        ''' <summary>
        ''' 0 none, 1 new, 2 edited
        ''' </summary>
        Public Property State() As Integer
            Get
                Return intState
            End Get
            Set(ByVal value As Integer)
                intState = value
            End Set
        End Property
        ''' <summary>
        ''' Row in the grid, -1 for none
        ''' </summary>
        Public Property RowIndex() As Integer
            Get
                Return intRowIndex
            End Get
            Set(ByVal value As Integer)
                intRowIndex = value
            End Set
        End Property
        ''' <summary>
        ''' True when the change was accepted
        ''' </summary>
        Public Property IsSettled() As Boolean
            Get
                Return blnIsSettled
            End Get
            Set(ByVal value As Boolean)
                blnIsSettled = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' What the special event dialog gets: the day's bell list, edited in place, the row of the event,
    ''' the next special number, whether the list is full, and the start time of the row.
    ''' </summary>
    Public Class SpecialBellParameters
        Private ltBellList As List(Of DayGridData)
        Private intRowNo As Integer
        Private intTitleID As Integer
        Private blnListIsFull As Boolean
        Private strStartTime As String
        Private blnTimeUnchangable As Boolean

        Public Sub New()
            strStartTime = ""
        End Sub

        Public Sub New(ByVal ltBells As List(Of DayGridData), ByVal intRow As Integer, ByVal intTitle As Integer, ByVal blnFull As Boolean, _
            ByVal strStart As String, ByVal blnKeepStart As Boolean)
            ltBellList = ltBells
            intRowNo = intRow
            intTitleID = intTitle
            blnListIsFull = blnFull
            strStartTime = strStart
            blnTimeUnchangable = blnKeepStart
        End Sub

        ''' <summary>
        ''' Bells of the day
        ''' </summary>
        Public Property BellList() As List(Of DayGridData)
            Get
                Return ltBellList
            End Get
            Set(ByVal value As List(Of DayGridData))
                ltBellList = value
            End Set
        End Property
        ''' <summary>
        ''' Row of the event
        ''' </summary>
        Public Property RowNo() As Integer
            Get
                Return intRowNo
            End Get
            Set(ByVal value As Integer)
                intRowNo = value
            End Set
        End Property
        ''' <summary>
        ''' Next special event number
        ''' </summary>
        Public Property TitleID() As Integer
            Get
                Return intTitleID
            End Get
            Set(ByVal value As Integer)
                intTitleID = value
            End Set
        End Property
        ''' <summary>
        ''' True at 300 bells
        ''' </summary>
        Public Property ListIsFull() As Boolean
            Get
                Return blnListIsFull
            End Get
            Set(ByVal value As Boolean)
                blnListIsFull = value
            End Set
        End Property
        ''' <summary>
        ''' Start time of the row, "" for the blank row
        ''' </summary>
        Public Property StartTime() As String
            Get
                Return strStartTime
            End Get
            Set(ByVal value As String)
                strStartTime = value
            End Set
        End Property
        ''' <summary>
        ''' True when the row keeps its start time
        ''' </summary>
        Public Property TimeUnchangable() As Boolean
            Get
                Return blnTimeUnchangable
            End Get
            Set(ByVal value As Boolean)
                blnTimeUnchangable = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A special event: BellNum bells of Sec seconds from StartTime, Interval minutes apart.
    ''' </summary>
    Public Class SpecialBellData
        Private strID As String
        Private strTitle As String
        Private dtStartTime As Date
        Private strEndTime As String
        Private intInterval As Integer
        Private intSec As Integer
        Private intBellNum As Integer
        Private blnStartTimeUnchangable As Boolean

        ''' <summary>
        ''' Special number text, "#n"
        ''' </summary>
        Public Property ID() As String
            Get
                Return strID
            End Get
            Set(ByVal value As String)
                strID = value
            End Set
        End Property
        ''' <summary>
        ''' Title of the event
        ''' </summary>
        Public Property Title() As String
            Get
                Return strTitle
            End Get
            Set(ByVal value As String)
                strTitle = value
            End Set
        End Property
        ''' <summary>
        ''' Time of the first bell
        ''' </summary>
        Public Property StartTime() As Date
            Get
                Return dtStartTime
            End Get
            Set(ByVal value As Date)
                dtStartTime = value
            End Set
        End Property
        ''' <summary>
        ''' Start of the last bell, "" for one bell
        ''' </summary>
        Public Property EndTime() As String
            Get
                Return strEndTime
            End Get
            Set(ByVal value As String)
                strEndTime = value
            End Set
        End Property
        ''' <summary>
        ''' Minutes between bells
        ''' </summary>
        Public Property Interval() As Integer
            Get
                Return intInterval
            End Get
            Set(ByVal value As Integer)
                intInterval = value
            End Set
        End Property
        ''' <summary>
        ''' Ring seconds
        ''' </summary>
        Public Property Sec() As Integer
            Get
                Return intSec
            End Get
            Set(ByVal value As Integer)
                intSec = value
            End Set
        End Property
        ''' <summary>
        ''' Number of bells
        ''' </summary>
        Public Property BellNum() As Integer
            Get
                Return intBellNum
            End Get
            Set(ByVal value As Integer)
                intBellNum = value
            End Set
        End Property
        ''' <summary>
        ''' True when the first bell keeps its start
        ''' </summary>
        Public Property StartTimeUnchangable() As Boolean
            Get
                Return blnStartTimeUnchangable
            End Get
            Set(ByVal value As Boolean)
                blnStartTimeUnchangable = value
            End Set
        End Property
    End Class

End Namespace
