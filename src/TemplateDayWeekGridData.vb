' Holds one row of a template-day grid: a day name (column 0) and the text shown in the timetable
' column (column 1). The timetable text is never set directly; both constructors and the Name
' setter derive it from the name, which keeps the two columns consistent.
Option Explicit On
Option Strict On


Public Class TemplateDayWeekGridData

    Dim strTemplateDayName As String        ' column number 0
    Dim strTimetableText As String          ' column number 1

    'Constructors
    Public Sub New()
        strTemplateDayName = ""
        strTimetableText = ""
    End Sub

    Public Sub New(ByVal strDayName As String)
        strTemplateDayName = strDayName

        ' An empty or Nothing name, or the no-school-bell marker from mdl_Globals, gives an empty
        ' timetable cell because such a day has no bells to show. Any other name, e.g. "Monday",
        ' gives "Details -->".
        If String.IsNullOrEmpty(strDayName) Then
            strTimetableText = ""
        Else
            If strDayName = gcstrNoSchoolBellDay Then
                strTimetableText = ""
            Else
                strTimetableText = "Details -->"
            End If
        End If
    End Sub

    'Properties
    Public Property Name() As String
        Get
            Return strTemplateDayName
        End Get
        Set(ByVal value As String)
            ' Applies the same rule as the constructor, so the cell follows a rename; a change to
            ' the rule must be made in both places.
            strTemplateDayName = value
            If String.IsNullOrEmpty(value) Then
                strTimetableText = ""
            Else
                If value = gcstrNoSchoolBellDay Then
                    strTimetableText = ""
                Else
                    strTimetableText = "Details -->"
                End If
            End If
        End Set

    End Property

    ''' <summary>
    ''' Read-only, so the cell text can change only through Name or a constructor.
    ''' </summary>
    Public ReadOnly Property Timetable() As String
        Get
            Return strTimetableText
        End Get
    End Property


End Class
