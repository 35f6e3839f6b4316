''' <summary>
''' Result codes for one scheduled patient entry: Success is zero, and every other value names a
''' rejection reason.
''' </summary>
Public Enum AddSchedulePatienFlag
    Success = 0
    Failure_Unkown = 1
    Failure_Schedule_Time_Conflict_With_Previous_Schedule = 2
    Failure_Schedule_Time_Conflict_With_Provider_Break = 3
    FAILURE_PATIENT_PAN_INCORRECT = 4
    FAILURE_PROVIDER_CODE_INCORRECT = 5
    FAILURE_Schedule_Reserved_On_Holiday_Or_Not_Working_Day = 6
End Enum
