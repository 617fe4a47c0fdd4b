' Stand-in for DAO 3.6 (COM, not on this machine): the DAO enums the program uses, with DAO's values.

Public Enum RecordsetTypeEnum
    dbOpenTable = 1
    dbOpenDynaset = 2
    dbOpenSnapshot = 4
End Enum

Public Enum RecordsetOptionEnum
    dbReadOnly = 4
    dbFailOnError = 128
End Enum

Public Enum DataTypeEnum
    dbBoolean = 1
    dbByte = 2
    dbInteger = 3
    dbLong = 4
    dbCurrency = 5
    dbSingle = 6
    dbDouble = 7
    dbDate = 8
    dbText = 10
    dbLongBinary = 11
    dbMemo = 12
End Enum

Public Enum IdleEnum
    dbFreeLocks = 1
    dbRefreshCache = 8
End Enum

Public Enum TableDefAttributeEnum
    dbSystemObject = &H80000002
End Enum

Public Enum FieldAttributeEnum
    dbFixedField = 1
    dbAutoIncrField = 16
End Enum

Public Enum UpdateCriteriaEnum
    dbCriteriaKey = 1
End Enum

Public Enum DatabaseTypeEnum
    dbDecrypt = 4
End Enum
