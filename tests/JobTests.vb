' One test a job, each through Form1 as the program joins it.
Public Class JobTests

    <Fact>
    Public Sub Start_ShowsTheFourChannelRows()
        ' Only opens the window, with no port chosen, so this checks what Form1_Load builds before
        ' any transmitter answers.
        Dim form As Form1 = OpenForm()
        Dim rows = form.Panel1.Controls.OfType(Of FalconControl)().ToList()
        ' The rows come back in Panel1's control order, which is the channel order 0 to 3.
        Assert.Equal({"Throttle", "Yaw", "Pitch", "Roll"}, rows.Select(Function(r) r.labName.Text))
        ' The throttle row is the only one built with DUAL and EXPO off; row 1 stands for the
        ' stick rows that have them on.
        Assert.False(rows(0).nudDUAL.Enabled OrElse rows(0).nudEXPO.Enabled)
        Assert.True(rows(1).nudDUAL.Enabled AndAlso rows(1).nudEXPO.Enabled)
        Assert.Equal("FalconRC 4X", form.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub Connect_FillsTheWindowWithTheTransmittersSettings()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            Assert.Equal("Disconnect", form.btnSerialPortConnect.Text)
            Assert.True(form.btnWriteSettings.Enabled AndAlso form.btnCalibration.Enabled)
            Assert.Equal("1 2 3 6.6", TxConfig(form))
            For channel As Integer = 0 To 3
                Assert.Equal("100 0 100 100 0 False", Row(form, channel))
            Next
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub Connect_WithNothingAnswering_SaysSoAndStaysDisconnected()
        Using line As New StandIn(answering:=False)
            Dim form As Form1 = Connect(line)
            ' Connect started AnswerDialogs, which records the caption of each message box it
            ' closed; exactly one must have come up.
            Assert.Equal({"Error device not responding"}, Dialogs)
            Assert.Equal("Connect", form.btnSerialPortConnect.Text)
            Assert.True(form.cbSerialPort.Enabled)
            Assert.False(form.btnReadSettings.Enabled)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Disconnect_StoresThePortForTheNextStart()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            ' The setting is blanked first so that the check below can only pass if disconnecting
            ' wrote the port.
            Global.Welnodor.My.Settings.SerialPort = ""
            form.btnSerialPortConnect.PerformClick()
            Assert.Equal("Connect", form.btnSerialPortConnect.Text)
            Assert.False(form.btnReadSettings.Enabled OrElse form.btnCalibration.Enabled)
            Assert.Equal(line.Port, Global.Welnodor.My.Settings.SerialPort)
            form.Close()
            ' A fresh window must read the stored port back into the port box on its own.
            Dim nextStart As Form1 = OpenForm()
            Assert.Equal(line.Port, nextStart.cbSerialPort.Text)
            nextStart.Close()
        End Using
    End Sub

    ' The stand-in's MIN_VBAT is 66: the Low Bat lamp lights at it, not above it.
    <Theory>
    <InlineData("74", "7.4 volts", False)>
    <InlineData("66", "6.6 volts", True)>
    Public Sub LiveData_ShowsSticksBatteryLampsAndCounters(battery As String, shown As String, lowBat As Boolean)
        ' The sticks are scaled from 0 to 255 into 0 to 1000: 128 gives 501.96, shown as 502, and
        ' 64 gives 250.98, shown as 251.
        Using line As New StandIn("0 128 255 64 " & battery)
            Dim form As Form1 = Connect(line)
            Dim bars = form.Panel1.Controls.OfType(Of FalconControl)().Select(Function(r) r.barVal)
            Pump(Function() bars.Select(Function(b) b.Value).SequenceEqual({0, 502, 1000, 251}))
            Pump(Function() form.labBat.Text = shown)
            Assert.Equal(lowBat, form.LampBat.IndicatorColor)
            Assert.Equal("Err Cal", form.LampCal.Text)
            Dim received As Integer = CInt(form.labPacketReceiv.Text)
            ' Both counters must keep rising past the value first read while the line stays
            ' connected.
            Pump(Function() CInt(form.labPacketReceiv.Text) > received AndAlso CInt(form.labPacketSend.Text) > received)
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub ReadSettings_ShowsWhatTheTransmitterHolds()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            ' Moving window values off the transmitter's values makes Read Settings prove it
            ' overwrote them.
            form.nudID0.Value = 200
            form.Panel1.Controls.OfType(Of FalconControl)()(2).nudEPH.Value = 30
            form.btnReadSettings.PerformClick()
            Pump(Function() TxConfig(form) = "1 2 3 6.6" AndAlso Row(form, 2) = "100 0 100 100 0 False")
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub WriteSettings_ReadsBackEveryValueNegativesIncluded()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            Dim rows = form.Panel1.Controls.OfType(Of FalconControl)().ToList()
            ' Each row gets its own values so a mix-up between rows fails, with EXPO and TRIM
            ' negative, e.g. row 0 gets EXPO -20 and TRIM -5.
            For i As Integer = 0 To 3
                rows(i).nudDUAL.Value = 50 + i
                rows(i).nudEXPO.Value = -20 - i
                rows(i).nudEPL.Value = 90 + i
                rows(i).nudEPH.Value = 120 + i
                rows(i).nudTRIM.Value = -5 + 3 * i
                rows(i).cbeREV.Checked = (i Mod 2 = 1)
            Next
            form.nudID0.Value = 7
            form.nudID1.Value = 8
            ' 255 is the top of a byte, so it must survive the round trip unchanged.
            form.nudID2.Value = 255
            form.nudMIN_VBAT.Value = 7.4D
            form.btnWriteSettings.PerformClick()
            Pump(Function() line.Took("22 "))
            ' Changing values after the write means only the read back can restore them.
            rows(3).nudEXPO.Value = 0
            form.nudID0.Value = 0
            form.btnReadSettings.PerformClick()
            ' Row 3 works out as 50+3, -20-3, 90+3, 120+3, -5+9 and 3 Mod 2 = 1, so "53 -23 93 123
            ' 4 True".
            Pump(Function() TxConfig(form) = "7 8 255 7.4" AndAlso Row(form, 3) = "53 -23 93 123 4 True")
            For i As Integer = 0 To 2
                Assert.Equal($"{50 + i} {-20 - i} {90 + i} {120 + i} {-5 + 3 * i} {i Mod 2 = 1}", Row(form, i))
            Next
            ' A received 236 is -20, and the worker goes on: live data keeps coming.
            Dim received As Integer = CInt(form.labPacketReceiv.Text)
            Pump(Function() CInt(form.labPacketReceiv.Text) > received)
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub LoadDefaults_BringsBackTheTransmittersDefaults()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            form.Panel1.Controls.OfType(Of FalconControl)()(1).nudDUAL.Value = 40
            form.nudID1.Value = 99
            form.btnWriteSettings.PerformClick()
            form.btnLoadDefault.PerformClick()
            Pump(Function() line.Took("14 "))
            Pump(Function() TxConfig(form) = "1 2 3 6.6" AndAlso Row(form, 1) = "100 0 100 100 0 False")
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub LoadDefaults_WithTheTransmitterSilent_GivesUpAndLeavesTheWindowUsable()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            ' The pair stays open with no one answering, so Load Defaults waits on a silent line.
            line.Transmitter.Kill()
            line.Transmitter.WaitForExit()
            ' Should the wait have no end, this late answer ends it, and the time fails the test.
            Dim lateAnswer As Threading.Tasks.Task = Threading.Tasks.Task.Delay(8000).ContinueWith(
                Sub() line.Send(&H24, &H4D, &H3E, 0, 22, 22))
            Dim clicked As Date = Date.Now
            form.btnLoadDefault.PerformClick()
            ' The click must return on its own within five seconds, well before the late answer at
            ' eight.
            Assert.True(Date.Now < clicked.AddSeconds(5), "Load Defaults did not return")
            form.btnSerialPortConnect.PerformClick()
            Assert.Equal("Connect", form.btnSerialPortConnect.Text)
            form.Close()
            ' The late answer's write must finish before Dispose tears the pair down.
            lateAnswer.Wait()
        End Using
    End Sub

    <Fact>
    Public Sub Calibration_SendsTheThreeStepsAndMarksTheTransmitterCalibrated()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            ' Waiting for the first config keeps its IS_CALIB from arriving in the middle of the
            ' calibration.
            Pump(Function() form.LampCal.Text = "Err Cal")
            ' AnswerDialogs clears the list, so only the calibration's message boxes are recorded.
            AnswerDialogs()
            form.btnCalibration.PerformClick()
            Assert.Equal({"Calibrating the sticks", "Calibrated the sticks", "Calibrated the sticks"}, Dialogs)
            Pump(Function() form.LampCal.Text = "Cal OK")
            SyncLock line.Requests
                Dim steps = line.Requests.Where(Function(r) r.StartsWith("16 ")).ToList()
                ' The last byte of each step follows calibState 1, 2, then -1, which goes out as
                ' the byte 255.
                Assert.Equal({"16 1 1", "16 1 2", "16 0 255"}, steps)
                ' The last config written carries IS_CALIB as the byte 255.
                Assert.EndsWith(" 255", line.Requests.Last(Function(r) r.StartsWith("20 ")))
            End SyncLock
            Disconnect(form)
        End Using
    End Sub

    <Fact>
    Public Sub WelnodorLink_OpensTheMakersPageInTheBrowser()
        ' xdg-open hands the address to the command in BROWSER, here one that writes it down.
        Dim browser As String = Path.GetTempFileName()
        Dim opened As String = browser & ".url"
        File.WriteAllText(browser, $"#!/bin/sh{vbLf}echo ""$1"" > {opened}{vbLf}")
        ' xdg-open can only run the script once it is executable.
        Process.Start("chmod", $"+x {browser}").WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        Dim form As Form1 = OpenForm()
        form.ToolStripStatusLabel2.PerformClick()
        ' The script writes what it was given to the .url file, so a match means the label opened
        ' this address.
        Pump(Function() File.Exists(opened) AndAlso File.ReadAllText(opened).Trim() = "http://welnodor.example/")
        form.Close()
    End Sub

End Class
