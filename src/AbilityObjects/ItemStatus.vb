''' <summary>
''' Holds an ENUM value for the ItemStatus variables
''' </summary>
''' <remarks>
''' </remarks>
Public Enum ItemStatus
    ''' <summary>
    ''' Unknown = 0 is the value ResetSelf assigns.
    ''' </summary>
    [Unknown] = 0
    [Available] = 1
    [TemporarilyUnavailable] = 2
    [PermanantlyUnavailable] = 3
End Enum
