' Declares enumerations for backup direction, user choices and script kinds, each member with an
' explicit integer value.
Option Explicit On 

Public Enum BackupMode
    Backup = 0
    Restore = 1
End Enum

Public Enum UserInput
    Retry = 0
    Edit = 1
    Install = 2
End Enum

Public Enum enumScriptType
    PrinterScript = 0
    DriveScript = 1
    CustomScript = 2
    CombinedScript = 3
End Enum
