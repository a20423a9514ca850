Imports System.Reflection
Imports Newtonsoft.Json

' The tests share one serial line and drive windows, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers for driving the program's windows on the test's own thread, under Xvfb.
''' </summary>
Public Module TestSupport
    ''' <summary>The stand-in device's port, as tests/run.sh starts it.</summary>
    Public ReadOnly TestPort As String = If(Environment.GetEnvironmentVariable("PORT"), "/dev/ttyUSB0")

    ''' <summary>Pumps window messages until the condition holds or the time is up.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        While DateTime.Now < deadline
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Runs act once on the first shown form of type T. A timer of the test's thread does it, so
    ''' it also runs while a modal dialog holds that thread.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(act As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                If f IsNot Nothing AndAlso f.Visible Then
                    timer.Stop()
                    act(f)
                End If
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Presses a button of the first shown form whose type has this name, such as Mono's file
    ''' dialog ("DialogForm") or message box ("MessageBoxForm"), in the same way as WhenShown.
    ''' </summary>
    Public Sub PressWhenShown(formType As String, buttonText As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = formType AndAlso x.Visible)
                If f IsNot Nothing Then
                    timer.Stop()
                    f.Controls.OfType(Of Button)().First(Function(b) b.Text = buttonText).PerformClick()
                End If
            End Sub
        timer.Start()
    End Sub

    Public Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Function Reg(address As UShort, key As String, valT As String, Optional gain As Double = 1,
                        Optional unit As String = "", Optional valDp As MbValDp() = Nothing) As MbRegister
        Return New MbRegister With {.address = address, .key = key, .title = key, .val_t = valT, .gain = gain,
            .unit = unit, .val_dp = If(valDp Is Nothing, Nothing, valDp.ToList())}
    End Function

    Public ReadOnly OnOff As MbValDp() = {New MbValDp With {.val = 0, .dp = "OFF"}, New MbValDp With {.val = 1, .dp = "ON"}}

    Public Function Group(id As Byte, remarks As String, ParamArray registers As MbRegister()) As MbGroup
        Dim last As MbRegister = registers.Last()
        Return New MbGroup With {.id = id, .remarks = remarks, .address = registers(0).address,
            .length = CUShort(last.address - registers(0).address + If(last.val_t.Contains("32"), 2, 1)),
            .registers = registers.ToList()}
    End Function

    ''' <summary>Writes a profile file as the profile dialog saves it and returns its path.</summary>
    Public Function SaveProfile(uid As String, ParamArray groups As MbGroup()) As String
        Dim md As New ModelData With {.uid = uid, .name = uid, .row = 10, .scanrate = 200, .lograte = 200,
            .poll_delay = 0, .chart_range = 100, .data = groups.ToList(),
            .serial = New SerialSettings With {.timeout = 300}}
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), uid & ".json")
        Assert.True(MyFunction.SaveModelFile(path, md))
        Return path
    End Function

    ''' <summary>Starts the main window with the profile as the most recent file, as a restart does.</summary>
    Public Function OpenMain(profile As String) As FormMain
        My.Settings.Recently = JsonConvert.SerializeObject({profile})
        Dim f As New FormMain()
        f.Show()
        Assert.True(WaitFor(Function() f.Model IsNot Nothing))
        Return f
    End Function

    ''' <summary>Connection > Connect..., OK on the dialog with the stand-in's port, after setup if given.</summary>
    Public Sub Connect(connectItem As ToolStripMenuItem, Optional setup As Action(Of DialogConnection) = Nothing)
        My.Settings.COM_Port = TestPort
        WhenShown(Of DialogConnection)(Sub(d)
                                           setup?.Invoke(d)
                                           d.OK_Button.PerformClick()
                                       End Sub)
        connectItem.PerformClick()
        Assert.Equal("Disconnect...", connectItem.Text)
    End Sub

    ''' <summary>The text of a register's cell in the status table, column offset 3 or 4.</summary>
    Public Function Cell(f As FormMain, key As String, offset As Integer) As String
        Dim r As MbRegister = f.Model.data.SelectMany(Function(g) g.registers).First(Function(x) x.key = key)
        Return CStr(f.DataGridViewStatus.Rows(r.row_id).Cells(r.col_id + offset).Value)
    End Function
End Module
