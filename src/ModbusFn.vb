''' <summary>
''' รหัสกำกับฟังก์ชันของ Modbus
''' </summary>
Public Enum ModbusFn
    ''' <summary>
    ''' 3, 6 and 16 equal the standard Modbus function codes of the same names.
    ''' </summary>
    None = 0
    ReadHoldingRegisters = 3
    WriteSingleRegister = 6
    WriteMultipleRegisters = 16
    WriteRegisterList = 26
End Enum
