''' <summary>
''' Values 1 to 4 follow the standard Modbus exception codes; 224 to 229 lie outside that range.
''' </summary>
Public Enum ModbusError
    Unknow = 0
    Illegal_Function = 1
    Illegal_Data_Address = 2
    Illegal_Data_Value = 3
    Slave_Device_Failure = 4
    Invalid_Slave_ID = 224
    Invalid_Function = 225
    Timeout = 226
    Invalid_CRC = 227
    Byte_Error = 228
    Serial_Port_Disconnected = 229
    None = 255
End Enum
