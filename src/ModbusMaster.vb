Imports System.IO.Ports
Imports System.Threading.Tasks

''' <summary>
''' Modbus RTU master over a serial port. Requests return at once and go on the line one at a
''' time, in the order given. Each gets exactly one ModbusResponse event, raised off the UI thread.
''' </summary>
Public Class ModbusMaster
    ''' <summary>
    ''' ModbusResponse is raised on the thread-pool task that runs Transact, once per queued
    ''' request, whether it succeeded or failed. An exception thrown by a handler is caught and
    ''' written to the console, so it cannot fault the chain or stop later requests.
    ''' </summary>
    Public Event ModbusResponse(sender As Object, e As ModbusResponseEventArgs)
    Public Event Debugging(sender As Object, e As MessageEventArgs)

    ''' <summary>
    ''' These settings give the port's baud rate, parity, data bits and stop bits. Their timeout is
    ''' used twice: as the port's WriteTimeout, and in ReadReply as the deadline for the whole
    ''' reply.
    ''' </summary>
    Private ReadOnly Serial As SerialSettings
    Private Port As SerialPort = Nothing
    ''' <summary>
    ''' The last queued request. Each new one runs after it, so requests never overlap.
    ''' </summary>
    Private Chain As Task = Task.CompletedTask
    ''' <summary>
    ''' ChainLock makes the read-and-replace of Chain atomic. Without it, two threads calling Send
    ''' at once could both continue from the same task, and their two transactions would run on the
    ''' port at the same time.
    ''' </summary>
    Private ReadOnly ChainLock As New Object

    Public Sub New(serial As SerialSettings)
        Me.Serial = serial
    End Sub

    Public ReadOnly Property Connected As Boolean
        Get
            Return Not IsNothing(Port) AndAlso Port.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' Connect closes any previous port first. On failure it reports the message through Debugging,
    ''' leaves Port as Nothing so Connected is False, and returns False. ReadTimeout is not set here
    ''' because ReadReply sets it before each byte.
    ''' </summary>
    Public Function Connect(portName As String) As Boolean
        Disconnect()
        Try
            Port = New SerialPort(portName, Serial.baudrate, Serial.parity, Serial.data_bits, Serial.stop_bits) With {
                .WriteTimeout = Serial.timeout
            }
            Port.Open()
            Return True
        Catch ex As Exception
            OnDebugging("ERROR: " & ex.Message)
            Port = Nothing
            Return False
        End Try
    End Function

    Public Sub Disconnect()
        ' Disconnect closes the port but keeps the reference. Connected then reads False through
        ' IsOpen, and requests still queued find the port closed and finish with
        ' Serial_Port_Disconnected.
        If Not IsNothing(Port) Then Port.Close()
    End Sub

    Public Sub ReadHoldingRegisters(taskId As UShort, slaveId As Byte, address As UShort, quantity As UShort)
        Send(taskId, slaveId, ModbusFn.ReadHoldingRegisters, {address, quantity})
    End Sub

    Public Sub WriteSingleRegister(taskId As UShort, slaveId As Byte, address As UShort, value As UShort)
        Send(taskId, slaveId, ModbusFn.WriteSingleRegister, {address, value})
    End Sub

    Public Sub WriteMultipleRegisters(taskId As UShort, slaveId As Byte, address As UShort, quantity As UShort, values As UShort())
        Dim words As New List(Of UShort) From {address, quantity}
        ' Values beyond quantity are dropped, so only the first quantity words are sent.
        words.AddRange(values.Take(quantity))
        Send(taskId, slaveId, ModbusFn.WriteMultipleRegisters, words.ToArray())
    End Sub

    Private Sub Send(taskId As UShort, slaveId As Byte, fn As ModbusFn, request As UShort())
        Dim req As New ModbusData With {.TaskID = taskId, .SlaveID = slaveId, .Fn = fn, .Request = request}
        SyncLock ChainLock
            ' ContinueWith with no options runs after the previous task however that task ended,
            ' so one failed transaction does not stop later ones. Send itself returns at once.
            Chain = Chain.ContinueWith(Sub(t) Transact(req), TaskScheduler.Default)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Sends one request frame and waits for its whole reply, then raises ModbusResponse.
    ''' </summary>
    Private Sub Transact(req As ModbusData)
        ' Port is read once into a local, so the whole transaction uses one port object even if
        ' Connect replaces Port meanwhile.
        Dim port As SerialPort = Me.Port
        Try
            ' The frame is slave, function, then each word high byte first. For example,
            ' WriteSingleRegister to slave 9 with address &H68 and value &H20 gives 09 06 00 68 00
            ' 20, followed by the CRC.
            Dim frame As New List(Of Byte) From {req.SlaveID, CByte(req.Fn)}
            For i As Integer = 0 To req.Request.Length - 1
                frame.Add(CByte(req.Request(i) >> 8))
                frame.Add(CByte(req.Request(i) And &HFF))
                ' Function 16 puts the byte count after the address and quantity.
                If req.Fn = ModbusFn.WriteMultipleRegisters AndAlso i = 1 Then frame.Add(CByte((req.Request(1) * 2) And &HFF))
            Next
            AddCrc(frame)

            ' The frame is built before the port is checked, so a missing or closed port still
            ' produces a response event carrying an error.
            If IsNothing(port) OrElse Not port.IsOpen Then
                req.Err = ModbusError.Serial_Port_Disconnected
            Else
                Dim bytes As Byte() = frame.ToArray()
                ' Stale input is discarded before the write, for example a late reply to an
                ' earlier request that timed out, so it is not read as this reply.
                port.DiscardInBuffer()
                OnDebugging("TX: " & BitConverter.ToString(bytes).Replace("-", " "))
                port.Write(bytes, 0, bytes.Length)
                Dim reply As Byte() = ReadReply(port)
                OnDebugging("RX: " & BitConverter.ToString(reply).Replace("-", " "))
                req.Err = CheckReply(req, reply)
            End If
        Catch ex As TimeoutException
            req.Err = ModbusError.Timeout
        Catch ex As Exception
            OnDebugging("ERROR: " & ex.Message)
            req.Err = ModbusError.Serial_Port_Disconnected
        End Try

        Try
            ' The event is raised outside the first Try, so it fires exactly once after either
            ' outcome.
            RaiseEvent ModbusResponse(Me, New ModbusResponseEventArgs With {.Response = req})
        Catch ex As Exception
            Console.WriteLine("ERROR: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one frame, whose length follows from its function code. Throws TimeoutException when
    ''' the whole frame does not come within the timeout.
    ''' </summary>
    Private Function ReadReply(port As SerialPort) As Byte()
        ' The timeout bounds the whole frame, not each byte. ReadTimeout is set to the time left
        ' before every byte: with a 1000 ms timeout and 300 ms already spent, the next ReadByte
        ' waits at most 700 ms.
        Dim deadline As DateTime = DateTime.Now.AddMilliseconds(Serial.timeout)
        Dim buf As New List(Of Byte)
        ' The third byte fixes the frame length. An exception reply (high bit set in the function
        ' byte) is slave, function, code and 2 CRC bytes, 5 in all. A read reply is 3 header
        ' bytes, the data and 2 CRC bytes, so 2 registers (count 4) make 9. An 06 or 16 echo is
        ' slave, function, 2 address bytes, 2 value or quantity bytes and 2 CRC bytes, 8 in all.
        Dim need As Integer = 3
        While buf.Count < need
            Dim left As Integer = CInt((deadline - DateTime.Now).TotalMilliseconds)
            If left <= 0 Then Throw New TimeoutException()
            port.ReadTimeout = left
            buf.Add(CByte(port.ReadByte()))
            If buf.Count = 3 Then
                If (buf(1) And &H80) <> 0 Then
                    need = 5
                ElseIf buf(1) = ModbusFn.ReadHoldingRegisters Then
                    need = 5 + buf(2)
                Else
                    need = 8
                End If
            End If
        End While
        Return buf.ToArray()
    End Function

    Private Function CheckReply(req As ModbusData, reply As Byte()) As ModbusError
        ' The CRC is recomputed over all but the last two bytes and compared with them. It is
        ' checked before the slave, the function and any exception code, so a corrupted frame is
        ' reported as Invalid_CRC.
        Dim body As New List(Of Byte)(reply.Take(reply.Length - 2))
        AddCrc(body)
        If body(body.Count - 2) <> reply(reply.Length - 2) OrElse body(body.Count - 1) <> reply(reply.Length - 1) Then Return ModbusError.Invalid_CRC
        If reply(0) <> req.SlaveID Then Return ModbusError.Invalid_Slave_ID
        If (reply(1) And &H7F) <> req.Fn Then Return ModbusError.Invalid_Function
        If (reply(1) And &H80) <> 0 Then Return CType(reply(2), ModbusError)

        If req.Fn = ModbusFn.ReadHoldingRegisters Then
            ' The byte count must be twice the quantity requested. For example, 3 registers need a
            ' count of 6.
            If reply(2) <> req.Request(1) * 2 Then Return ModbusError.Byte_Error
            Dim data(req.Request(1) - 1) As UShort
            For i As Integer = 0 To data.Length - 1
                ' Each register is rebuilt from a big-endian pair: reply bytes 3 and 4 give word
                ' 0, bytes 5 and 6 give word 1.
                data(i) = CUShort(reply(3 + 2 * i)) << 8 Or reply(4 + 2 * i)
            Next
            req.Data = data
        End If
        Return ModbusError.None
    End Function

    ''' <summary>
    ''' Appends the Modbus CRC-16 (polynomial &amp;HA001, start &amp;HFFFF), low byte first.
    ''' </summary>
    Private Shared Sub AddCrc(frame As List(Of Byte))
        ' This is the bitwise reflected form. Each byte is XORed into the low bits, then the value
        ' is shifted right eight times, with &HA001 XORed in whenever a 1 bit falls out. Starting
        ' from &HFFFF and only shifting right keeps it within 16 bits.
        Dim crc As Integer = &HFFFF
        For Each b As Byte In frame
            crc = crc Xor b
            For i As Integer = 1 To 8
                crc = If((crc And 1) <> 0, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        frame.Add(CByte(crc And &HFF))
        frame.Add(CByte(crc >> 8))
    End Sub

    ''' <summary>
    ''' Debugging is raised on the caller's thread from Connect, but on the worker task for TX, RX
    ''' and error messages.
    ''' </summary>
    Private Sub OnDebugging(message As String)
        RaiseEvent Debugging(Me, New MessageEventArgs With {.Message = message})
    End Sub
End Class
