Imports System.Threading

''' <summary>
''' Runs ModbusMaster against the stand-in device that tests/run.sh starts on /dev/ttyUSB0: slaves
''' 1 and 2, registers 300 = 11, 301 = 22, 302 = 33; slave 9 does not answer.
''' </summary>
Public Class ModbusMasterTests
    Implements IDisposable

    ''' <summary>
    ''' The 300 ms timeout is what the silent-slave test measures against.
    ''' </summary>
    Private ReadOnly MB As New ModbusMaster(New SerialSettings With {.baudrate = 9600, .data_bits = 8, .stop_bits = IO.Ports.StopBits.One, .timeout = 300})
    ''' <summary>
    ''' Collects each ModbusResponse so tests can take replies in arrival order.
    ''' </summary>
    Private ReadOnly Replies As New Concurrent.BlockingCollection(Of ModbusData)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test connects afresh here and Dispose
    ''' disconnects it.
    ''' </summary>
    Public Sub New()
        AddHandler MB.ModbusResponse, Sub(s, e) Replies.Add(e.Response)
        Assert.True(MB.Connect(TestPort))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MB.Disconnect()
    End Sub

    Private Function NextReply() As ModbusData
        Dim r As ModbusData = Nothing
        ' Waits up to 5 seconds for a reply and fails the test if none comes.
        Assert.True(Replies.TryTake(r, 5000), "no ModbusResponse event")
        Return r
    End Function

    <Fact>
    Public Sub ReadsRegistersAndAnswersEachRequestInOrder()
        ' Both requests are queued before any reply arrives. Replies come back in submission order
        ' and carry the caller's TaskID.
        MB.ReadHoldingRegisters(7, 1, 300, 3)
        MB.ReadHoldingRegisters(8, 2, 301, 1)
        Dim r As ModbusData = NextReply()
        Assert.Equal(ModbusError.None, r.Err)
        Assert.Equal({7US, 1US}, {r.TaskID, CUShort(r.SlaveID)})
        ' Request holds the start address and register count.
        Assert.Equal({300US, 3US}, r.Request)
        Assert.Equal({11US, 22US, 33US}, r.Data)
        r = NextReply()
        Assert.Equal(8US, r.TaskID)
        Assert.Equal({22US}, r.Data)
    End Sub

    <Fact>
    Public Sub WritesSingleAndMultipleRegistersThatReadBack()
        MB.WriteSingleRegister(1, 1, 310, 4321)
        MB.WriteMultipleRegisters(2, 2, 320, 2, {65535US, 7US})
        MB.ReadHoldingRegisters(3, 1, 310, 1)
        MB.ReadHoldingRegisters(4, 1, 320, 2)
        ' The two writes answer first because they were sent first.
        Dim w1 As ModbusData = NextReply(), w2 As ModbusData = NextReply()
        Assert.Equal({ModbusFn.WriteSingleRegister, ModbusFn.WriteMultipleRegisters}, {w1.Fn, w2.Fn})
        Assert.Equal({ModbusError.None, ModbusError.None}, {w1.Err, w2.Err})
        ' For a multiple write, Request holds address and count followed by the values written.
        Assert.Equal({320US, 2US, 65535US, 7US}, w2.Request)
        Assert.Equal({4321US}, NextReply().Data)
        Assert.Equal({65535US, 7US}, NextReply().Data)
    End Sub

    <Fact>
    Public Sub SilentSlaveTimesOutAndTheNextRequestStillAnswers()
        ' Slave 9 never answers, so its reply must wait out the 300 ms timeout (290 allows clock
        ' slack). The request queued behind it must still be served.
        Dim started As DateTime = DateTime.Now
        MB.ReadHoldingRegisters(1, 9, 300, 1)
        MB.ReadHoldingRegisters(2, 1, 300, 1)
        Assert.Equal(ModbusError.Timeout, NextReply().Err)
        Assert.True((DateTime.Now - started).TotalMilliseconds >= 290)
        Assert.Equal({11US}, NextReply().Data)
    End Sub

    <Fact>
    Public Sub ExceptionReplyGivesItsCode()
        ' A read of more than 125 registers is refused by the device with exception code 3.
        MB.ReadHoldingRegisters(1, 1, 0, 200)
        Dim r As ModbusData = NextReply()
        Assert.Equal(ModbusError.Illegal_Data_Value, r.Err)
        ' An exception reply carries no data.
        Assert.Null(r.Data)
    End Sub

    <Fact>
    Public Sub RequestAfterDisconnectReportsTheClosedPort()
        MB.Disconnect()
        Assert.False(MB.Connected)
        MB.ReadHoldingRegisters(5, 1, 300, 1)
        ' A request while disconnected still raises a reply event, carrying the error instead of
        ' data.
        Assert.Equal(ModbusError.Serial_Port_Disconnected, NextReply().Err)
        ' A nonexistent port makes Connect return False.
        Assert.False(MB.Connect("/dev/no-such-port"))
    End Sub
End Class
