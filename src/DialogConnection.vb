' Shows a settings dialog for a serial connection and its polling, data logging and charting, and
' hands the values back through the Friend fields. The caller fills the fields before showing the
' form, Load copies them into the controls, and OK_Button_Click validates the controls back into
' the same fields in a fixed order. Cancel closes the form without touching the fields. A negative
' LogRate or ChartRange from the caller disables the matching group box.
Option Strict On

Public Class DialogConnection
    ''' <summary>
    ''' Created with defaults in Load when the caller leaves it Nothing, so OK_Button_Click can
    ''' write into it without a null check.
    ''' </summary>
    Friend MySerialSettings As SerialSettings = Nothing
    Friend ScanRate As Int32 = 1000
    ''' <summary>
    ''' Held in milliseconds but shown and entered in seconds, so 60000 appears as "60".
    ''' </summary>
    Friend LogRate As Int32 = 60000
    Friend LogDelete As Boolean = False
    Friend PollDelay As Int32 = 20
    Friend ChartSliding As Boolean = False
    Friend ChartRange As Int32 = 100
    Friend XAxis As Int32 = 0

    ''' <summary>
    ''' Each check parses straight into its field and returns on the first failure. Fields that
    ''' passed earlier checks therefore keep their new values even when a later check fails.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Update port
        My.Settings.COM_Port = CbPort.Text

        ' Update time out
        If (Not Int32.TryParse(TbTimeout.Text.Trim, MySerialSettings.timeout) OrElse
            (Not MyFunction.InRange(50, 100000, MySerialSettings.timeout))) Then
            MyFunction.ShowError("กรุณาป้อน Response Time ค่าระหว่าง 50 ~ 100000")
            TbTimeout.Focus()
            TbTimeout.SelectAll()
            Return
        End If

        ' Update data format
        If (Not MyFunction.SetDataFormatToSerialSettings(CbFormat.Text.Trim, MySerialSettings)) Then
            MyFunction.ShowError("รูปแบบของ Data Format ไม่ถูกต้อง")
            Return
        End If

        ' Update Baud rate
        MySerialSettings.baudrate = Convert.ToInt32(CbBaud.Text)

        ' Update Scan Rate
        If (Not Int32.TryParse(TbSR.Text.Trim, ScanRate) OrElse
            (Not MyFunction.InRange(1, 60000, ScanRate))) Then
            MyFunction.ShowError("กรุณาป้อน Scan Rate ค่าระหว่าง 1 ~ 60000")
            TbSR.Focus()
            TbSR.SelectAll()
            Return
        End If

        ' Update Log Rate
        If (GbDataLog.Enabled) Then
            If (CbLogScanRate.Checked) Then
                ' Copied from ScanRate, which is already in milliseconds, so no scaling is
                ' applied.
                LogRate = ScanRate
            Else
                If (Not Int32.TryParse(TbLogRate.Text.Trim, LogRate) OrElse
                    (Not MyFunction.InRange(1, 3600, LogRate))) Then
                    MyFunction.ShowError("กรุณาป้อน Data Log Rate ค่าระหว่าง 1 ~ 3600")
                    TbLogRate.Focus()
                    TbLogRate.SelectAll()
                    Return
                End If
                ' Converts the seconds entered into milliseconds: an entry of 5 becomes 5000.
                LogRate *= 1000
            End If
        End If

        ' Update Delete Old Data
        LogDelete = CbLogDelete.Checked

        ' Update Poll Delay
        If (Not Int32.TryParse(TbDelay.Text.Trim, PollDelay) OrElse
            (Not MyFunction.InRange(0, 60000, PollDelay))) Then
            MyFunction.ShowError("กรุณาป้อน Poll Delay ค่าระหว่าง 0 ~ 60000")
            TbDelay.Focus()
            TbDelay.SelectAll()
            Return
        End If

        ' Update Chart Range
        If (GbChartRange.Enabled) Then
            ' Points are validated only when sliding is checked. Otherwise ChartRange keeps
            ' whatever value it already had.
            If (CbChartRange.Checked AndAlso (Not Int32.TryParse(TbChartRange.Text.Trim, ChartRange) OrElse
                (ChartRange < 1))) Then
                MyFunction.ShowError("กรุณาป้อน Chart Points")
                TbChartRange.Focus()
                TbChartRange.SelectAll()
                Return
            End If
            ChartSliding = CbChartRange.Checked
        End If

        ' Update Chart X-Axis
        XAxis = CbXAxis.SelectedIndex

        ' All is well -> close the dialog and signal OK 
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshCOM()

        ' The OK button is enabled here only when at least one port exists. A saved port that is
        ' no longer present falls back to the first port in the list.
        If (CbPort.Items.Count > 0) Then
            If (CbPort.Items.Contains(My.Settings.COM_Port)) Then
                CbPort.Text = My.Settings.COM_Port
            Else
                CbPort.SelectedIndex = 0
            End If
            OK_Button.Enabled = True
        End If

        If (IsNothing(MySerialSettings)) Then
            MySerialSettings = New SerialSettings()
        End If

        ' Load Baud rate
        CbBaud.Text = MySerialSettings.baudrate.ToString

        ' Load Data format
        CbFormat.Text = MySerialSettings.data_format

        ' Load Timeout
        TbTimeout.Text = MySerialSettings.timeout.ToString

        ' Load Scan Rate
        TbSR.Text = ScanRate.ToString

        ' Load Log Rate
        TbLogRate.Text = (LogRate / 1000.0).ToString

        ' Load Delete Old Data
        CbLogDelete.Checked = LogDelete

        ' Load Poll Delay
        TbDelay.Text = PollDelay.ToString

        ' Load Default Log Rate
        CbLogScanRate.Checked = (LogRate = ScanRate)

        ' Load Chart Range
        CbChartRange.Checked = ChartSliding
        TbChartRange.Enabled = ChartSliding
        TbChartRange.Text = ChartRange.ToString

        ' Load Chart X-Axis
        If (XAxis < 0 OrElse XAxis >= CbXAxis.Items.Count) Then XAxis = 0
        CbXAxis.SelectedIndex = XAxis

        ' Hide chart
        If (ChartRange < 0) Then
            GbChartRange.Enabled = False
            GbChartType.Enabled = False
        End If

        ' Hide DataLog
        If (LogRate < 0) Then
            GbDataLog.Enabled = False
        End If
    End Sub

    Private Sub RefreshCOM()
        CbPort.Items.Clear()
        ' Lists the serial port names currently present on the machine, so each drop-down shows
        ' ports added or removed since the last refresh.
        CbPort.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames)
    End Sub

    Private Sub CbPort_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbPort.DropDown
        RefreshCOM()
    End Sub

    Private Sub CbPort_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbPort.DropDownClosed
        ' Keeps OK disabled while no port is chosen.
        OK_Button.Enabled = (Not String.IsNullOrEmpty(CbPort.Text))
    End Sub

    Private Sub CbLogScanRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbLogScanRate.CheckedChanged
        TbLogRate.Enabled = (Not CbLogScanRate.Checked)
    End Sub

    Private Sub CbChartSliding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CbChartRange.CheckedChanged
        TbChartRange.Enabled = CbChartRange.Checked
    End Sub
End Class
