' Stand-in for ADO's enums: the members that the program names, with ADO's values.
Public Enum CursorTypeEnum
    adOpenUnspecified = -1
    adOpenStatic = 3
End Enum

Public Enum LockTypeEnum
    adLockUnspecified = -1
    adLockOptimistic = 3
    adLockBatchOptimistic = 4
End Enum

Public Enum CursorLocationEnum
    adUseClient = 3
End Enum

Public Enum StreamTypeEnum
    adTypeBinary = 1
End Enum

Public Enum SaveOptionsEnum
    adSaveCreateNotExist = 1
    adSaveCreateOverWrite = 2
End Enum

Public Enum AffectEnum
    adAffectAll = 3
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum
