''' <summary>
''' Groups a device's registers with their address span, remarks and a raw data buffer.
''' </summary>
Public Class MbGroup
    '设备号
    Public Property id As Byte
    '起始地址（子项之和）
    Public Property address As UInt16
    '总长度（各项的最大结束地址）
    Public Property length As UInt16
    '备注
    Public Property remarks As String

    '子项分组
    Public Property registers As List(Of MbRegister)

    '寄存器数据
    Public Property data As UInt16()

    '浅拷贝
    Public Function ShallowCopy() As MbGroup
        ' The copy shares the registers list and data array with this instance.
        Return DirectCast(Me.MemberwiseClone(), MbGroup)
    End Function
End Class
