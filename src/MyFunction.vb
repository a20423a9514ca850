''' <summary>
''' Shared helpers for message boxes, JSON settings files, bit fields and signed values in 16-bit
''' registers, serial data formats and random colors. ReadModelFile and ReadPlotterFile deserialize
''' with Newtonsoft.Json, fill a missing serial block with defaults, then parse serial.data_format
''' into data bits, parity and stop bits; any failure yields Nothing. SaveModelFile and
''' SavePlotterFile serialize with indentation and overwrite the file through SaveFile. GetRandom
''' and both color pickers draw from the one Random the module holds.
''' </summary>
Module MyFunction
    ''' <summary>
    ''' Created once for the module, so GetRandom and the color pickers continue one sequence
    ''' instead of each making its own.
    ''' </summary>
    Private rand As New Random()
    Public Sub ShowError(ByVal err As String)
        MsgBox(err, MsgBoxStyle.Exclamation, "เกิดข้อผิดพลาด")
    End Sub
    Public Sub ShowAlert(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, "แจ้งเตือน")
    End Sub
    ''' <summary>
    ''' Tells that writing the file failed and closes its writer. Closing flushes what is left,
    ''' which may fail the same way; the file is released either way.
    ''' </summary>
    Public Sub ShowWriteError(ByVal filename As String, ByVal ex As Exception, ByVal sw As IO.StreamWriter)
        ShowError("ไม่สามารถบันทึกไฟล์ได้!" & vbCrLf & filename & vbCrLf & ex.Message)
        Try
            sw.Close()
        Catch
        End Try
    End Sub
    Public Function ShowConfirm(ByVal msg As String) As MsgBoxResult
        Return MsgBox(msg, MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "ยืนยันเพื่อดำเนินการต่อไป")
    End Function
    Public Function ShowConfirmCancel(ByVal msg As String) As MsgBoxResult
        Return MsgBox(msg, MsgBoxStyle.Information Or MsgBoxStyle.YesNoCancel, "ยืนยันเพื่อดำเนินการต่อไป")
    End Function
    ''' <summary>
    ''' Returns Nothing when the file cannot be read or parsed, when it deserializes to Nothing
    ''' (reading model.serial then throws and is caught), when data_format is missing (Split throws)
    ''' or when it has fewer than three parts; only that last case shows a message box.
    ''' </summary>
    Public Function ReadModelFile(ByVal f As String) As ModelData
        Dim model As ModelData
        'อ่านข้อมูลระบบจากไฟล์ JSON
        Try
            Dim content As String = My.Computer.FileSystem.ReadAllText(f, System.Text.Encoding.UTF8)
            Console.WriteLine(content)
            model = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ModelData)(content)
            'ตั้งค่าโดยค่าเริ่มต้น
            If IsNothing(model.serial) Then
                model.serial = New SerialSettings()
            End If
            ' Parsing data_format overwrites any data_bits, parity and stop_bits the JSON held, so
            ' data_format decides them.
            If Not SetDataFormatToSerialSettings(model.serial.data_format, model.serial) Then
                ShowError("การตั้งค่า 'serial.data_format' ของไฟล์ไม่ถูกต้อง!")
                Return Nothing
            End If

        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return Nothing
        End Try

        Return model
    End Function
    Public Function SaveModelFile(ByVal f As String, ByVal model As ModelData) As Boolean
        Try
            Dim str = Newtonsoft.Json.JsonConvert.SerializeObject(model, Newtonsoft.Json.Formatting.Indented)
            Return SaveFile(f, str)
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return False
        End Try
    End Function
    Public Function ReadPlotterFile(ByVal f As String) As PlotterData
        Dim out As PlotterData
        'อ่านข้อมูลระบบจากไฟล์ JSON
        Try
            Dim content As String = My.Computer.FileSystem.ReadAllText(f, System.Text.Encoding.UTF8)
            Console.WriteLine(content)
            out = Newtonsoft.Json.JsonConvert.DeserializeObject(Of PlotterData)(content)
            'ตั้งค่าโดยค่าเริ่มต้น
            If IsNothing(out.serial) Then
                out.serial = New SerialSettings()
            End If
            ' A plotter always comes back with at least one slave, a default one when the list is
            ' missing or empty.
            If IsNothing(out.slaves) OrElse out.slaves.Count < 1 Then
                out.slaves = New List(Of PlotterData.Slave) From {New PlotterData.Slave()}
            End If
            If Not SetDataFormatToSerialSettings(out.serial.data_format, out.serial) Then
                ShowError("การตั้งค่า 'serial.data_format' ของไฟล์ไม่ถูกต้อง!")
                Return Nothing
            End If

        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return Nothing
        End Try

        Return out
    End Function
    Public Function SavePlotterFile(ByVal f As String, ByVal plotter As PlotterData) As Boolean
        Try
            Dim str = Newtonsoft.Json.JsonConvert.SerializeObject(plotter, Newtonsoft.Json.Formatting.Indented)
            Return SaveFile(f, str)
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return False
        End Try
    End Function
    Public Function SaveFile(ByVal filename As String, ByVal content As String) As Boolean
        Return SaveFile(filename, content, False)
    End Function
    Public Function SaveFile(ByVal filename As String, ByVal content As String, ByVal append As Boolean) As Boolean
        Console.Write("Saving {0}...", filename)
        Try
            ' Using closes the writer even when Write throws, so the file is released before the
            ' error is logged and False returned.
            Using sw As IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(filename, append)
                sw.Write(content)
            End Using

            Console.WriteLine("saved")
            Return True
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when the file is missing or is not a readable image. Image.FromFile keeps
    ''' the file locked until the returned Image is disposed.
    ''' </summary>
    Public Function LoadPictureBoard(ByVal f As String) As Image
        'อ่านไฟล์ภาพ
        If My.Computer.FileSystem.FileExists(f) Then
            Try
                Return Image.FromFile(f)
            Catch ex As Exception
                Console.WriteLine("ERROR: " + ex.Message)
            End Try
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a mask of len low bits, then shifts readValue right by startBit modulo 16 and masks
    ''' it. Example: startBit 4, len 3, readValue &amp;H00F0 gives mask 7, &amp;H000F after the
    ''' shift, result 7. len is expected to be 0 to 16; 0 yields 0.
    ''' </summary>
    Public Function ReadBit(ByVal startBit As Byte, ByVal len As Byte, ByVal readValue As UInt16) As UInt16
        Dim data As UInt16 = &H0
        Dim m As Integer
        For m = 0 To len - 1
            data = data Or (1 << m)
        Next
        Return (readValue >> (startBit And 15)) And data
    End Function
    Public Function ReadBit(ByVal bit As Byte, ByVal readValue As UInt16) As UInt16
        Return ReadBit(bit, 1, readValue)
    End Function
    ''' <summary>
    ''' Clears len bits from startBit upward in currentValue, then ORs in setValue shifted to
    ''' startBit. setValue is not masked, so it must fit in len bits, and startBit + len must stay
    ''' within 16. Example: startBit 4, len 3, setValue 5, currentValue &amp;HFFFF: mask &amp;H0070,
    ''' kept &amp;HFF8F, inserted &amp;H0050, result &amp;HFFDF.
    ''' </summary>
    Public Function SetBits(ByVal startBit As Byte, ByVal len As Byte, ByVal setValue As UInt16, ByVal currentValue As UInt16) As UInt16
        Dim data As UInt16 = &H0
        Dim m As Integer
        For m = 0 To len - 1
            data = data Or (1 << (startBit + m))
        Next
        Return (setValue << (startBit And 15)) Or ((Not data) And currentValue)
    End Function
    ''' <summary>
    ''' Nothing or empty commaStr gives False. A match of the whole string counts first; otherwise
    ''' each comma-separated item is compared after trimming both sides, so key "b" matches "a, b
    ''' ,c" but not "a,bc".
    ''' </summary>
    Public Function FoundInCommaString(ByVal key As String, ByVal commaStr As String) As Boolean
        If Not String.IsNullOrEmpty(commaStr) Then
            If key = commaStr Then Return True
            Dim strArr() As String = commaStr.Split(","c)
            For Each i In strArr
                If key.Trim = i.Trim Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Random.Next treats Max as exclusive, so GetRandom(1, 6) yields 1 to 5; Min greater than Max
    ''' throws.
    ''' </summary>
    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
        Return rand.Next(Min, Max)
    End Function
    Public Function InRange(ByVal min As Double, ByVal max As Double, ByVal data As Double) As Boolean
        Return data >= min AndAlso data <= max
    End Function
    ''' <summary>
    ''' Reads the 16 bits as two's complement: &amp;HFFFE becomes 65534 - 65536 = -2, while values
    ''' below &amp;H8000 keep their value.
    ''' </summary>
    Public Function GetS16(ByVal u16Value As UInt16) As Int16
        If (u16Value < &H8000) Then
            Return CType(u16Value, Int16)
        Else
            Return CType(u16Value - &H10000, Int16)
        End If
    End Function
    ''' <summary>
    ''' The low word comes first. The high word fills bits 16 to 31, so high &amp;HFFFF and low
    ''' &amp;HFFFE give &amp;HFFFFFFFE, which is -2.
    ''' </summary>
    Public Function GetS32(ByVal low As UInt16, ByVal high As UInt16) As Int32
        Dim a As Int32 = CType(high, Int32) << 16
        Dim b As Int32 = CType(low, Int32)
        Return a Or b
    End Function
    Public Function ImgToBytes(ByVal img As Image) As Byte()
        Dim converter As ImageConverter = New ImageConverter()
        Return CType(converter.ConvertTo(img, GetType(Byte())), Byte())
    End Function
    ''' <summary>
    ''' ตั้งค่าการรับส่งข้อมูลลงซีเรียล
    ''' </summary>
    ''' <param name="df">ข้อความ format '{data_bits}-{parity}-{stop_bits}' เช่น 8-N-1</param>
    ''' <param name="serial">เซตติ้งของซีเรียล</param>
    Public Function SetDataFormatToSerialSettings(ByVal df As String, ByRef serial As SerialSettings) As Boolean
        ' Fewer than three dash-separated parts returns False and leaves serial as it was; parts
        ' beyond the third are ignored.
        Dim dfArr() As String = df.Split("-"c)
        If dfArr.Length < 3 Then
            Return False
        End If

        ' Unrecognised parts fall back to 8 data bits, no parity and one stop bit while still
        ' returning True, so "7-E-2" gives 7, Even, Two and "x-y-z" gives 8, None, One.
        Select Case dfArr(0) 'data_bits
            Case "7"
                serial.data_bits = 7
            Case "9"
                serial.data_bits = 9
            Case Else
                serial.data_bits = 8
        End Select

        Select Case dfArr(1) 'parity
            Case "O"
                serial.parity = IO.Ports.Parity.Odd
            Case "E"
                serial.parity = IO.Ports.Parity.Even
            Case "M"
                serial.parity = IO.Ports.Parity.Mark
            Case "S"
                serial.parity = IO.Ports.Parity.Space
            Case Else 'N
                serial.parity = IO.Ports.Parity.None
        End Select

        Select Case dfArr(2) 'stop_bits
            Case "0"
                serial.stop_bits = IO.Ports.StopBits.None
            Case "2"
                serial.stop_bits = IO.Ports.StopBits.Two
            Case "1.5"
                serial.stop_bits = IO.Ports.StopBits.OnePointFive
            Case Else
                serial.stop_bits = IO.Ports.StopBits.One
        End Select
        Return True
    End Function
    Public Function IntronicTemp(ByVal mbVal As Object) As Double
        ' mbVal is late-bound, so numbers and numeric strings both work: raw 70 gives 70 × 0.5 −
        ' 10 = 25.
        Return (mbVal * 0.5) - 10
    End Function
    ''' <summary>
    ''' Draws random RGB triples until the weighted luminance 0.299R + 0.587G + 0.114B reaches 100,
    ''' so dark colors are redrawn; pure blue (0, 0, 255) scores about 29 and is rejected. d is
    ''' replaced by a new three-element array, which is why it is ByRef.
    ''' </summary>
    Public Sub RandomCleanRGBColor(ByRef d As Integer())
        Dim r, g, b As Integer
        Dim luminance As Double
        Do
            r = rand.Next(0, 256)
            g = rand.Next(0, 256)
            b = rand.Next(0, 256)
            luminance = (0.299 * r + 0.587 * g + 0.114 * b)
        Loop While luminance < 100
        d = {r, g, b}
    End Sub
    Public Function RandomCleanColor() As Color
        ' An empty array that RandomCleanRGBColor replaces through ByRef.
        Dim d(-1) As Integer
        RandomCleanRGBColor(d)
        Return Color.FromArgb(d(0), d(1), d(2))
    End Function
    ''' <summary>
    ''' d needs at least three elements, each 0 to 255, read as red, green and blue.
    ''' </summary>
    Public Function GetColor(ByVal d As Integer()) As Color
        Return Color.FromArgb(d(0), d(1), d(2))
    End Function
End Module
