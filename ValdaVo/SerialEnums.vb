''' <summary>
''' Serial line values that RfPanel passes to the device's serial channel (BAUD, SIZE parameters).
''' </summary>
Public Enum BaudRateEnum
    BaudRate_9600 = 9600
End Enum

Public Enum DataBitsEnum
    Eight = 8
End Enum
