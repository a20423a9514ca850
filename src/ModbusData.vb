''' <summary>
''' Bundles ids, function, error state and Request/Data word arrays; ShallowCopy leaves both arrays
''' shared between the copy and the original.
''' </summary>
Public Class ModbusData
    Public Property TaskID As UShort = 0
    Public Property SlaveID As Byte = 0
    Public Property Fn As ModbusFn = ModbusFn.None
    Public Property Err As ModbusError = ModbusError.None

    Public Property Request As UShort()
    Public Property Data As UShort()
    Public Function ShallowCopy() As ModbusData
        Return DirectCast(Me.MemberwiseClone(), ModbusData)
    End Function
End Class
