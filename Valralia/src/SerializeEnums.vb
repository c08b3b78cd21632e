''' <summary>
''' Enumerations naming serialization options: kind of data, read or write direction, and binary or
''' SOAP format.
''' </summary>
Friend Enum SerializeDataType
    typeSimple = 0
    typeSelective = 1
    typeCustom = 2
End Enum

Friend Enum SerializeOperation
    opRead = 0
    opWrite = 1
End Enum

Friend Enum SerializeType
    useBinary = 0
    useSoap = 1
End Enum
