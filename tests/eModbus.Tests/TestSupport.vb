Public Module TestSupport
    ''' <summary>The stand-in device's port, as tests/run.sh starts it.</summary>
    Public ReadOnly TestPort As String = If(Environment.GetEnvironmentVariable("PORT"), "/dev/ttyUSB0")
End Module
