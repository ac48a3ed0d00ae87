' Stand-in of Gurock SmartInspect (Gurock.SmartInspect.dll): the enums Level and LogEntryType.

Namespace Gurock.SmartInspect

    ''' <summary>
    ''' Log levels, lowest first. An entry is written when its level is at least the level of its
    ''' session and of its SmartInspect instance.
    ''' </summary>
    Public Enum Level
        Debug = 0
        Verbose = 1
        Message = 2
        Warning = 3
        [Error] = 4
        Fatal = 5
    End Enum

    ''' <summary>
    ''' Kind of a log entry, shown in each written line.
    ''' </summary>
    Public Enum LogEntryType
        Message = 100
        [Error] = 102
        Fatal = 109
        Text = 200
    End Enum

End Namespace
