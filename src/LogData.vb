''' <summary>
''' Holds one key/value entry with an optional type tag; the shorter constructors chain to the full
''' one and fill missing parts with empty strings.
''' </summary>
Public Class LogData
    '操作键或索引，一般设置为字段的索引，可用于直接引用字段
    Public Property key As String
    '值
    Public Property val As Object
    '值的类型
    Public Property val_t As String

    Public Sub New(key As String, val As Object, val_t As String)
        Me.key = key
        Me.val = val
        Me.val_t = val_t
    End Sub

    Public Sub New(key As String, val As Object)
        Me.New(key, val, "")
    End Sub

    ''' <summary>
    ''' Even val defaults to an empty string, not Nothing.
    ''' </summary>
    Public Sub New()
        Me.New("", "", "")
    End Sub
End Class
