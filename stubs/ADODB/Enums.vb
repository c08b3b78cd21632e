' Stand-in for the ADODB COM library: the enums the program names, with ADO's values.
Public Enum CursorLocationEnum
    ''' <summary>
    ''' Only adUseClient is declared; ADO's CursorLocationEnum also has adUseServer (2).
    ''' </summary>
    adUseClient = 3
End Enum

Public Enum CursorTypeEnum
    adOpenForwardOnly = 0
    adOpenStatic = 3
End Enum

Public Enum LockTypeEnum
    adLockReadOnly = 1
    adLockOptimistic = 3
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum SchemaEnum
    adSchemaColumns = 4
    adSchemaTables = 20
End Enum

Public Enum FieldAttributeEnum
    adFldUnspecified = -1
    adFldIsNullable = &H20
End Enum

Public Enum DataTypeEnum
    adSmallInt = 2
    adInteger = 3
    adSingle = 4
    adDouble = 5
    adCurrency = 6
    adDate = 7
    adBoolean = 11
    adTinyInt = 16
    adUnsignedTinyInt = 17
    adUnsignedSmallInt = 18
    adUnsignedInt = 19
    adBigInt = 20
    adUnsignedBigInt = 21
    adChar = 129
    adNumeric = 131
    adVarChar = 200
End Enum
