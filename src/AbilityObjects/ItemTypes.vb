''' <summary>
''' Holds the ENUM value for the ItemTypes variable
''' </summary>
''' <remarks>
''' </remarks>
Public Enum ItemTypes
    ''' <summary>
    ''' Unknown = 0 is the value ResetSelf assigns.
    ''' </summary>
    [Unknown] = 0
    [StandardInventory] = 1
    [UniqueSerial] = 2
End Enum
