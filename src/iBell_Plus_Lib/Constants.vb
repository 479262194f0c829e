Namespace Global.iBell_Plus_Lib

    ''' <summary>
    ''' Kind of template; the values are the template types stored with each template.
    ''' </summary>
    Public Enum TemplateType
        Day = 1
        Week = 2
        Term = 3
    End Enum

    ''' <summary>
    ''' Kind of template being renamed or cloned; the same values as TemplateType.
    ''' </summary>
    Public Enum TemplateSetting_Mode
        Day = 1
        Week = 2
        Term = 3
    End Enum

    ''' <summary>
    ''' Mode of the day bell panel: nothing shown, or an editable template day.
    ''' </summary>
    Public Enum CurrentViewMode
        NoAction = -1
        Edit = 1
    End Enum

    ''' <summary>
    ''' Operations on a user account, passed to fclsUserAccount and clsDataSource.SaveUser.
    ''' </summary>
    Public Module mdl_iBell_Globals
        Public Const intcstCreateAccount As Integer = 1
        Public Const intcstChangePassword As Integer = 2
        Public Const intcstChangeUserType As Integer = 3
        Public Const intcstChangeUserTypeAndPassword As Integer = 4
    End Module

    Public Module modConst
        ''' <summary>
        ''' Editing state of the alarm shown on the Alarms tab.
        ''' </summary>
        Public Enum ENT_ALARM_STATE
            NEW_ALARM = 1
            SAVED_ALARM = 2
        End Enum

        ''' <summary>
        ''' Request codes sent to the bell controller (1 timetable, 4 drills, 5 system settings).
        ''' </summary>
        Public Enum ENT_FUNCTION
            UPDATE_ALARM_CLEAR = 3
        End Enum
    End Module

End Namespace
