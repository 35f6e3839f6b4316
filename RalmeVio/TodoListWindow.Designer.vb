Partial Class TodoListWindow
    Inherits System.Windows.Forms.Form

    Public WithEvents LsTasks As System.Windows.Forms.ListBox
    Public WithEvents oCalendar As System.Windows.Forms.MonthCalendar
    Public WithEvents oSmallCalendar As RalmeVio.TodoListSmallCalendar
    Public WithEvents BtAdd As BtSmAdd
    Public WithEvents BtDelete As BtSmDelete
    Public WithEvents BtDone As System.Windows.Forms.Button
    Public WithEvents BtClose As System.Windows.Forms.Button
    Public LbEmpty As System.Windows.Forms.Label
    Public WithEvents BtCalOk As System.Windows.Forms.Button
    Public WithEvents BtNextDay As System.Windows.Forms.Button
    Public WithEvents BtPrevDay As System.Windows.Forms.Button
    Public WithEvents TimerHigh As System.Windows.Forms.Timer

End Class
