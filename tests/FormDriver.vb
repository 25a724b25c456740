' Drives Form1 as a user does, against the transmitter stand-in (stubs/FalconTx) on a
' pseudo-terminal pair. The test process runs under stubs/serial-line.sh, which lets Mono open
' the pair's port.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A pseudo-terminal pair whose Port end the program opens, with the stand-in on the other end.</summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly Port As String = "/dev/ttyUSB9"
    ' The stand-in's end, where a test can also write what a transmitter would send.
    Public ReadOnly Line As String = "/tmp/falcontx-test"
    ' What the stand-in took, a line each: "command payload...".
    Public ReadOnly Requests As New List(Of String)
    Private ReadOnly pair As Process
    ' A test can end it to leave the line silent.
    Public ReadOnly Transmitter As Process

    ''' <summary>args are the stand-in's stick and battery bytes; with answering False, nothing answers on the pair.</summary>
    Public Sub New(Optional args As String = "", Optional answering As Boolean = True)
        pair = Process.Start("socat", $"pty,link={Port},raw,echo=0 pty,link={Line},raw,echo=0")
        Pump(Function() File.Exists(Port) AndAlso File.Exists(Line))
        If Not answering Then Return
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FalconTx.exe")
        Transmitter = New Process()
        Transmitter.StartInfo = New ProcessStartInfo("mono", $"""{exe}"" {Line} {args}") With {
            .UseShellExecute = False, .RedirectStandardError = True}
        AddHandler Transmitter.ErrorDataReceived, Sub(s, e)
                                                      If e.Data Is Nothing Then Return
                                                      SyncLock Requests
                                                          Requests.Add(e.Data)
                                                      End SyncLock
                                                  End Sub
        Transmitter.Start()
        Transmitter.BeginErrorReadLine()
    End Sub

    ''' <summary>Writes bytes on the stand-in's end, as a transmitter would send them.</summary>
    Public Sub Send(ParamArray bytes() As Byte)
        Using stream As New FileStream(Line, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            stream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    Public Function Took(request As String) As Boolean
        SyncLock Requests
            Return Requests.Contains(request)
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Transmitter IsNot Nothing AndAlso Not Transmitter.HasExited Then Transmitter.Kill()
        pair.Kill()
        pair.WaitForExit()
    End Sub
End Class

Module FormDriver

    ''' <summary>The captions of the message boxes that AnswerDialogs closed with OK.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    Private dialogTimer As Timer

    ''' <summary>Runs the message loop until done is true; fails after the time given.</summary>
    Public Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until done()
            Assert.True(Date.Now < limit, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Function OpenForm() As Form1
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Chooses the port and presses Connect, closing any message box that comes up.</summary>
    Public Function Connect(line As StandIn) As Form1
        Dim form As Form1 = OpenForm()
        AnswerDialogs()
        form.cbSerialPort.SelectedItem = line.Port
        form.btnSerialPortConnect.PerformClick()
        Return form
    End Function

    Public Sub Disconnect(form As Form1)
        If form.btnSerialPortConnect.Text = "Disconnect" Then form.btnSerialPortConnect.PerformClick()
        form.Close()
    End Sub

    ''' <summary>Answers every message box that comes up with OK, as a user pressing Enter.</summary>
    Public Sub AnswerDialogs()
        Dialogs.Clear()
        If dialogTimer IsNot Nothing Then dialogTimer.Dispose()
        dialogTimer = New Timer With {.Interval = 200, .Enabled = True}
        AddHandler dialogTimer.Tick, Sub()
                                         For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             If Not box.Modal Then Continue For
                                             Dialogs.Add(box.Text)
                                             box.DialogResult = DialogResult.OK
                                         Next
                                     End Sub
    End Sub

    ''' <summary>The values of one channel row: DUAL, EXPO, EPL, EPH, TRIM, REV.</summary>
    Public Function Row(form As Form1, channel As Integer) As String
        Dim rc As FalconControl = form.Panel1.Controls.OfType(Of FalconControl)()(channel)
        Return $"{rc.nudDUAL.Value} {rc.nudEXPO.Value} {rc.nudEPL.Value} {rc.nudEPH.Value} {rc.nudTRIM.Value} {rc.cbeREV.Checked}"
    End Function

    ''' <summary>TX ID and MIN VBAT as the window shows them.</summary>
    Public Function TxConfig(form As Form1) As String
        Return $"{form.nudID0.Value} {form.nudID1.Value} {form.nudID2.Value} {form.nudMIN_VBAT.Value}"
    End Function

End Module
