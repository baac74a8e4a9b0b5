''' <summary>
''' The event log that an EventLoader fills, numbered as EventLoader.EventLogType expects.
''' </summary>
Public Enum LogType
    SourceApplication = 1
    SourceSystem = 2
    TargetApplication = 3
    TargetSystem = 4
End Enum
