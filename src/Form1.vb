' Runs a serial configuration tool for an RC board: requests are framed as "$M<", a size byte, a
' command byte, the payload and an XOR checksum. The UI thread sends requests and settings
' packets. A BackgroundWorker parses the replies byte by byte into shared fields and flags
' (DatasetChannels, DatasetConfig, PulseWidthChan, BatVoltage, bUpdate, barUpdate,
' bStartConnected). A timer on the UI thread polls live channel data and copies flagged data into
' the controls, so the worker never touches a control. Connecting opens the port, starts the
' worker and waits for an identity reply of the expected version, and only then starts the timer.
Imports System.IO.Ports
Imports System.Threading


Public Class Form1
    ''' <summary>
    ''' Four per-channel rows, indices 0 to 3, in the same order as chanName and as the channel
    ''' numbers used for DatasetChannels.
    ''' </summary>
    Dim rc(3) As FalconControl
    Dim controlLab(7) As Label
    ''' <summary>
    ''' X offsets for the eight column headings, index for index with controlName; Form1_Load adds
    ''' 10 to each, so "Channel" lands at x 7.
    ''' </summary>
    Dim controlLoc() As Integer = {-3, 65, 128, 242, 400, 462, 524, 575}
    Dim controlName() As String = {"Channel", "DUAL %", "EXPO %", "Live RC Data", "EPL %", "EPH %", "TRIM" _
                                   , "REV"}

    Dim chanName() As String = {"Throttle", "Yaw", "Pitch", "Roll"}


    ''' <summary>
    ''' Refills the port list from the system's current port names and reselects the saved port;
    ''' with no ports the connect button is disabled, since connecting uses the combo text as the
    ''' port name.
    ''' </summary>
    Public Sub SerialPortsEnumerate()
        btnSerialPortConnect.Enabled = True
        Dim SerialPorts() As String = SerialPort.GetPortNames
        Dim s As String
        cbSerialPort.Items.Clear()
        For Each s In SerialPorts
            cbSerialPort.Items.Add(s)
        Next
        If cbSerialPort.Items.Count > 0 Then

            ' FindStringExact returns -1 when the saved name is no longer listed, which leaves no
            ' selection and empty text, so the next line falls back to the first port.
            cbSerialPort.SelectedIndex = cbSerialPort.FindStringExact(My.Settings.SerialPort)
            If cbSerialPort.Text = "" Then cbSerialPort.SelectedIndex = 0

        Else
            btnSerialPortConnect.Enabled = False
        End If
    End Sub

    Dim serialPort As SerialPort
    Dim isConnected As Boolean = False

    Dim bSerialError As Boolean = False
    Dim bUpdate As Boolean = False
    Dim barUpdate As Boolean = False
    ''' <summary>
    ''' Set to 255 by the worker when an identity reply arrives; the connect handler spins on it.
    ''' </summary>
    Dim bStartConnected As Byte = 0
    Dim iSerialSpeed As Integer = 19200
    ''' <summary>
    ''' Timer period in milliseconds; each tick requests live channel data, so this also sets the
    ''' polling rate.
    ''' </summary>
    Dim iRefreshInterval As Short = 50

    ''' <summary>
    ''' Command codes shared by requests and replies; 10 to 16 query the device, 20 to 22 carry or
    ''' store settings.
    ''' </summary>
    Const RC_IDENT As Byte = 10
    Const RC_CONFIG As Byte = 11
    Const RC_RAW_CHANNELS As Byte = 12
    Const RC_DSCHANNELS As Byte = 13
    Const RC_RESET_CONF As Byte = 14
    Const RC_BATTERY As Byte = 15
    Const RC_CALIBRATION As Byte = 16
    Const RC_SET_CONFIG As Byte = 20
    Const RC_SET_DSCHANNELS As Byte = 21
    Const RC_EEPROM_WRITE As Byte = 22

    ''' <summary>
    ''' States of the reply parser in bkgWorker_DoWork; c_state keeps the current one between bytes,
    ''' so a packet may span several reads.
    ''' </summary>
    Const IDLE As Byte = 0
    Const HEADER_START As Byte = 1
    Const HEADER_M As Byte = 2
    Const HEADER_ARROW As Byte = 3
    Const HEADER_SIZE As Byte = 4
    Const HEADER_CMD As Byte = 5
    Const HEADER_ERR As Byte = 6

    Const BuffSize As Byte = 250

    ''' <summary>
    ''' Holds the payload of the packet being parsed; with BuffSize 250 the array has 251 slots, and
    ''' larger sizes are rejected before any byte is stored.
    ''' </summary>
    Dim inBuf(BuffSize) As Byte
    Dim indRX As Byte = 0
    Dim c_state As Byte = IDLE
    ''' <summary>
    ''' Parser fields written by the worker thread; cmd is also read by btnLoadDefault_Click's wait
    ''' loop.
    ''' </summary>
    Dim err_rcvd As Boolean = False
    Dim offset As Byte = 0
    Dim dataSize As Byte = 0
    Dim checksum As Byte = 0
    Dim cmd As Byte = 0
    ''' <summary>
    ''' Counters shown in the status labels; the worker raises the receive and error counts while
    ''' the UI thread raises the send count.
    ''' </summary>
    Dim serial_error_count As UInteger = 0
    Dim serial_packet_rx_count As UInteger = 0
    Dim serial_packet_tx_count As UInteger = 0

    ''' <summary>
    ''' Sets fixed line parameters (8 data bits, no parity, one stop bit, no handshake); port name
    ''' and baud rate are applied only when connecting.
    ''' </summary>
    Public Sub SerialPortSetup()
        serialPort = New System.IO.Ports.SerialPort()
        serialPort.DataBits = 8
        serialPort.Parity = IO.Ports.Parity.None
        serialPort.StopBits = IO.Ports.StopBits.One
        serialPort.Handshake = IO.Ports.Handshake.None
        serialPort.DtrEnable = False
        serialPort.ReadBufferSize = 4096
        serialPort.ReadTimeout = 500

        SerialPortsEnumerate()
        TimerRefresh.Interval = iRefreshInterval

        ' Leaves the timer configured but stopped; it starts only after a successful connect.
        TimerRefresh.Enabled = True
        TimerRefresh.Stop()

    End Sub

    '
    'Serial protocol RCSP V1.1
    '$M<  N   CMD   CHECKSUM
    '
    '$M<1FE    (this is the check from the board if connected)
    '

    Public Sub RCSPquery(ByVal command As Byte)
        Dim checksum As Byte = 0
        Dim outBuf(6) As Byte

        ' The first three bytes are the request header from the protocol comment above, followed
        ' by size and command.
        outBuf(0) = &H24
        outBuf(1) = &H4D
        outBuf(2) = &H3C
        outBuf(3) = 0
        ' With a zero size the checksum is 0 Xor 0 Xor command, i.e. the command itself: an
        ' RC_IDENT request is 24 4D 3C 00 0A 0A in hex.
        checksum = checksum Xor outBuf(3)
        outBuf(4) = command
        checksum = checksum Xor outBuf(4)
        outBuf(5) = checksum
        serialPort.Write(outBuf, 0, 6)
        serial_packet_tx_count += 1
    End Sub

    ''' <summary>
    ''' Toggles the link: with the port open it tears everything down; otherwise it opens the port,
    ''' starts the reader and confirms that a device of the expected version answers before enabling
    ''' the buttons and the timer.
    ''' </summary>
    Private Sub btnSerialPortConnect_Click(sender As Object, e As EventArgs) Handles btnSerialPortConnect.Click

        'RESET COUNT
        serial_packet_rx_count = 0
        serial_packet_tx_count = 0
        serial_error_count = 0
        labPacketSend.Text = Convert.ToString(serial_packet_tx_count)
        labPacketReceiv.Text = Convert.ToString(serial_packet_rx_count)
        labPacketCrc.Text = Convert.ToString(serial_error_count)

        If serialPort.IsOpen = True Then
            btnSerialPortConnect.Text = "Connect"
            isConnected = False
            TimerRefresh.Stop()

            ' The worker only sees cancellation between read bursts, so the half-second pause
            ' gives it time to leave its loop before the port closes.
            bkgWorker.CancelAsync()
            Thread.Sleep(500)
            serialPort.Close()

            ' Remembers the port name so SerialPortsEnumerate can reselect it next time.
            My.Settings.SerialPort = cbSerialPort.Text
            cbSerialPort.Enabled = True
            btnReadSettings.Enabled = False
            btnWriteSettings.Enabled = False
            btnLoadDefault.Enabled = False
            btnCalibration.Enabled = False
            LampBat.status = False


        Else ' try to connect
            If cbSerialPort.Text = "" Then
                Exit Sub
            End If
            serialPort.PortName = cbSerialPort.Text
            serialPort.BaudRate = iSerialSpeed
            Try
                serialPort.Open()
            Catch ' error opening the serial port
                MessageBox.Show(Me, "Please check that your USB cable is still connected." & vbNewLine & "After you press OK, Serial ports will be re-enumerated", "Error opening COM port", MessageBoxButtons.OK, MessageBoxIcon.Error)
                SerialPortsEnumerate()
                Exit Sub
            End Try

            btnSerialPortConnect.Text = "Disconnect"
            isConnected = True
            cbSerialPort.Enabled = False
            btnReadSettings.Enabled = True
            btnWriteSettings.Enabled = True
            btnLoadDefault.Enabled = True
            btnCalibration.Enabled = True

            ' The worker has to be running for bStartConnected to change while this handler blocks
            ' the UI thread below.
            If (bkgWorker.IsBusy <> True) Then
                ' Start the asynchronous operation.
                bkgWorker.RunWorkerAsync()
            End If
            'Start the connection
            For i As Byte = 0 To 9
                ' Sends ten rounds of identity, config and channel requests 100 ms apart, then
                ' waits a second while the worker parses the replies.
                RCSPquery(RC_IDENT)
                RCSPquery(RC_CONFIG)
                RCSPquery(RC_DSCHANNELS)
                Thread.Sleep(100)
            Next
            Thread.Sleep(1000)
            ' see if something is connected to the proper port
            Dim count As Short = 0
            ' Polls about every 10 ms while re-sending requests; only an RC_IDENT reply makes
            ' bStartConnected nonzero. After 21 rounds without one, the attempt is abandoned with
            ' the same teardown as a manual disconnect.
            Do While bStartConnected = 0
                count += 1
                Thread.Sleep(10)
                RCSPquery(RC_IDENT)
                RCSPquery(RC_CONFIG)
                RCSPquery(RC_DSCHANNELS)
                If count > 20 Then
                    'Appare che non ci sia niente dietro alla porta com selezionata
                    MessageBox.Show(Me, "Please check if you have selected the right com port", "Error device not responding", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    btnSerialPortConnect.Text = "Connect"
                    isConnected = False
                    TimerRefresh.Stop()

                    bkgWorker.CancelAsync()
                    Thread.Sleep(500)
                    serialPort.Close()

                    cbSerialPort.Enabled = True
                    btnReadSettings.Enabled = False
                    btnWriteSettings.Enabled = False
                    btnLoadDefault.Enabled = False
                    btnCalibration.Enabled = False
                    LampBat.status = False
                    Exit Sub
                End If
            Loop
            ' iVersion comes from the first payload byte of the identity reply; any value other
            ' than 230 aborts the connection.
            If iVersion <> 230 Then
                MessageBox.Show("Not Able to connect to Falcon RC for version info", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                btnSerialPortConnect.Text = "Connect"
                isConnected = False
                TimerRefresh.Stop()
                bkgWorker.CancelAsync()
                Thread.Sleep(500)
                serialPort.Close()
                cbSerialPort.Enabled = True
                btnReadSettings.Enabled = False
                btnWriteSettings.Enabled = False
                btnLoadDefault.Enabled = False
                btnCalibration.Enabled = False
                LampBat.status = False

                Exit Sub
            End If
            ' reset the packet counters
            serial_packet_rx_count = 0
            serial_packet_tx_count = 0
            'Carica la GUI DUAL EXPO ECC
            bStartConnected = 0
            ' Shows the config and channel replies gathered during the handshake at once, without
            ' waiting for bUpdate on a tick.
            GUI_updated()
            TimerRefresh.Start()

        End If
    End Sub


    ''' <summary>
    ''' Runs on the worker thread: drains every available byte through a state machine that checks
    ''' header, size, command, payload and XOR checksum, then passes valid packets to
    ''' evaluateCommand on this same thread.
    ''' </summary>
    Private Sub bkgWorker_DoWork( _
  ByVal sender As Object, _
  ByVal e As System.ComponentModel.DoWorkEventArgs _
 ) Handles bkgWorker.DoWork

        Dim worker As System.ComponentModel.BackgroundWorker
        worker = TryCast(sender, System.ComponentModel.BackgroundWorker)

        'see if we have error opening serial port
        Try
            ' Reading IsOpen probes the port object; a throw here marks a serial error for the
            ' timer to report.
            Dim bDummy As Boolean = serialPort.IsOpen
        Catch errorAccess As Exception
            'the serial port cannot be opened
            bSerialError = True
            Exit Sub
        End Try
        bSerialError = False
        Try


            Do While Not worker.CancellationPending

                'CHECK SERIALE QUANDO CONNESSO

                While serialPort.IsOpen AndAlso serialPort.BytesToRead > 0

                    Dim c As Byte = serialPort.ReadByte

                    Select Case c_state
                        Case IDLE
                            ' A reply header is "$M" followed by ">" for data or "!" for an error
                            ' report; any unexpected byte drops back to IDLE, and the search
                            ' starts over.
                            c_state = If(c = &H24, HEADER_START, IDLE)
                        Case HEADER_START
                            c_state = If(c = &H4D, HEADER_M, IDLE)
                        Case HEADER_M
                            If c = &H21 Then
                                'Ricevuto errore
                                c_state = HEADER_ERR
                            ElseIf c = &H3E Then
                                c_state = HEADER_ARROW
                            Else
                                c_state = IDLE
                            End If
                        Case HEADER_ARROW, HEADER_ERR
                            'we are now expecting the dataSize
                            err_rcvd = (c_state = HEADER_ERR)
                            dataSize = c
                            offset = 0
                            checksum = 0
                            indRX = 0
                            ' The checksum covers size, command and every payload byte, matching
                            ' how requests are built.
                            checksum = checksum Xor c
                            c_state = HEADER_SIZE
                            ' A size over 250 cannot fit inBuf, so the packet is dropped and the
                            ' parser resyncs on the next header.
                            If dataSize > BuffSize Then
                                c_state = IDLE
                            End If
                        Case HEADER_SIZE
                            cmd = c
                            checksum = checksum Xor c
                            c_state = HEADER_CMD
                        Case HEADER_CMD
                            ' Until dataSize bytes are stored, each byte is payload; the byte
                            ' after them is the checksum. Example: size 1, command 10, payload 5
                            ' expects 1 Xor 10 Xor 5 = 14.
                            If offset < dataSize Then
                                checksum = checksum Xor c
                                inBuf(offset) = c

                                offset += 1
                            Else
                                ' Both a checksum mismatch and a valid error packet raise
                                ' serial_error_count; only valid data packets reach
                                ' evaluateCommand.
                                If checksum = c Then
                                    'we got a valid packet, evaluate it

                                    If err_rcvd Then
                                        serial_error_count += 1
                                    Else
                                        evaluateCommand(cmd)

                                    End If
                                Else
                                    serial_error_count += 1
                                End If
                                c_state = IDLE
                            End If
                    End Select
                End While
            Loop
        Catch errorRead As Exception
            'the serial port cannot be read.
            bSerialError = True
            Exit Sub
        End Try
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Runs on the UI thread every iRefreshInterval ms: it requests live channels, occasionally
    ''' requests the battery, and moves data the worker flagged into the controls.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerRefresh.Tick
        ' Static and starting at 50, so the first tick queries the battery; afterwards the battery
        ' is requested every 51 ticks, about every 2.55 s at 50 ms.
        Static FastCount As Byte = 50
        ' The worker ends when the port cannot be read, and nothing arrives after that.
        If bSerialError Then
            ' While the port is still open, the click handler takes its disconnect branch,
            ' stopping this timer and disabling the device buttons before the message appears.
            btnSerialPortConnect_Click(sender, e)
            MessageBox.Show(Me, "Please check that your USB cable is still connected.", "Error reading COM port", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        RCSPquery(RC_RAW_CHANNELS)
        If FastCount >= 50 Then
            FastCount = 0
            RCSPquery(RC_BATTERY)
        Else
            FastCount += 1
        End If

        ' Set by raw-channel replies; values are copied here on the UI thread, then the flag is
        ' cleared until the next reply.
        If barUpdate Then
            'aggiorna SCOPE CANALI RADIO
            'refresh labels
            labBat.Text = String.Format("{0:0.0} volts", BatVoltage / 10)
            labPacketSend.Text = Convert.ToString(serial_packet_tx_count)
            labPacketReceiv.Text = Convert.ToString(serial_packet_rx_count)
            labPacketCrc.Text = Convert.ToString(serial_error_count)

            ' MIN_VBAT uses the same tenths scale, so the two compare directly.
            If BatVoltage <= DatasetConfig.MIN_VBAT Then
                LampBat.IndicatorColor = True
            Else
                LampBat.IndicatorColor = False
            End If

            If Not DatasetConfig.IS_CALIB Then
                LampCal.IndicatorColor = True
                LampCal.Text = "Err Cal"
            Else
                LampCal.IndicatorColor = False
                LampCal.Text = "Cal OK"
            End If

            For i As Integer = 0 To 3
                ' PulseWidthChan holds 0 to 1000 from evaluateCommand's scaling.
                rc(i).barVal.Value = PulseWidthChan(i)

            Next
            barUpdate = False
        End If


        If bUpdate Then


            ' bUpdate comes from an RC_CONFIG reply; all settings controls are redrawn here
            ' instead of on the worker thread.
            GUI_updated()
            bUpdate = False

        End If

    End Sub


    ''' <summary>
    ''' Applies a validated payload from inBuf to shared state on the worker thread; UI refresh is
    ''' only signalled through bUpdate and barUpdate for the timer to act on.
    ''' </summary>
    Sub evaluateCommand(ByVal cmd As Byte)
        Dim offset As Byte = 0
        ' evaluate command:
        Select Case cmd
            Case RC_IDENT
                iVersion = inBuf(offset)
                bStartConnected = 255
            Case RC_CONFIG
                ' The config payload is five bytes: three ID bytes, the battery threshold in
                ' tenths of a volt, then the calibration flag.
                DatasetConfig.TX_ID(0) = inBuf(offset)
                offset += 1
                DatasetConfig.TX_ID(1) = inBuf(offset)
                offset += 1
                DatasetConfig.TX_ID(2) = inBuf(offset)
                offset += 1
                DatasetConfig.MIN_VBAT = inBuf(offset)
                offset += 1
                DatasetConfig.IS_CALIB = inBuf(offset)
                bUpdate = True

            Case RC_RAW_CHANNELS
                'Canali R/C , aggiorna SCOPE
                Dim i As Byte

                For i = 0 To 3

                    ' Each raw byte 0 to 255 is scaled to 0 to 1000; the division yields a Double
                    ' that is rounded when stored back, so 128 gives 128000 / 255 = 501.96, stored
                    ' as 502, and 255 gives 1000.
                    Dim nVal As Integer = inBuf(i)

                    nVal *= 1000


                    nVal /= 255
                    PulseWidthChan(i) = CShort(nVal)
                Next

                ' One raw-channel packet counts as one received packet.
                serial_packet_rx_count += 1
                barUpdate = True

            Case RC_DSCHANNELS
                ' Channel payload layout: channel index, ICN, then MIN, MID and MAX as two-byte
                ' values in the host's byte order, then DUAL, EXPO, EPL, EPH, SUBTRIM and REVERS,
                ' 14 bytes in all.
                Dim channel As Byte = inBuf(offset)
                'Response cmd to get the DatasetChannels

                offset += 1
                DatasetChannels(channel).ICN = inBuf(offset)
                offset += 1
                DatasetChannels(channel).MIN = BitConverter.ToUInt16(inBuf, offset)
                offset += 2
                DatasetChannels(channel).MID = BitConverter.ToUInt16(inBuf, offset)
                offset += 2
                DatasetChannels(channel).MAX = BitConverter.ToUInt16(inBuf, offset)
                offset += 2
                DatasetChannels(channel).DUAL = inBuf(offset)
                offset += 1
                DatasetChannels(channel).EXPO = inBuf(offset)
                offset += 1
                DatasetChannels(channel).EPL = inBuf(offset)
                offset += 1
                DatasetChannels(channel).EPH = inBuf(offset)
                offset += 1
                DatasetChannels(channel).SUBTRIM = inBuf(offset)
                offset += 1
                DatasetChannels(channel).REVERS = inBuf(offset)

                ' Only the reply for channel 3 is counted, so a set of four channel replies adds
                ' one to the receive count.
                If channel = 3 Then
                    serial_packet_rx_count += 1
                End If
            ' These replies change no state, though their command byte still lands in cmd during
            ' parsing, which btnLoadDefault_Click waits on.
            Case RC_RESET_CONF
                'Response cmd01
            Case RC_BATTERY
                'Update Vbat
                BatVoltage = inBuf(0)
                serial_packet_rx_count += 1
            Case RC_CALIBRATION
                'Response cmd01
            Case RC_SET_CONFIG
                'Response cmd01
            Case RC_SET_DSCHANNELS
                'Response cmd01
            Case RC_EEPROM_WRITE
                'Response cmd01
        End Select

    End Sub

    ''' <summary>
    ''' Asks the device to reset its configuration and store it, then re-reads channels and config
    ''' so the form shows the defaults once bUpdate is handled.
    ''' </summary>
    Private Sub btnLoadDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoadDefault.Click
        TimerRefresh.Stop()
        ' Cleared first so a command byte left from an earlier packet cannot end the wait below at
        ' once.
        cmd = 0
        RCSPquery(RC_RESET_CONF)
        RCSPquery(RC_EEPROM_WRITE)
        ' This blocks the UI thread until the worker parses a reply whose command byte is
        ' RC_EEPROM_WRITE, for at most 2 seconds.
        Dim waitUntil As Date = Date.Now.AddSeconds(2)
        Do
        Loop Until cmd = RC_EEPROM_WRITE OrElse Date.Now > waitUntil
        ' The re-read requests go out whether or not the store reply came within the timeout.
        RCSPquery(RC_DSCHANNELS)
        RCSPquery(RC_CONFIG)

        Thread.Sleep(10)
        TimerRefresh.Start()

    End Sub

    ''' <summary>
    ''' Copies DatasetChannels and DatasetConfig into the controls; it must run on the UI thread,
    ''' which is why the worker only raises bUpdate.
    ''' </summary>
    Public Sub GUI_updated()

        For i As Integer = 0 To 3
            rc(i).nudDUAL.Value = DatasetChannels(i).DUAL
            rc(i).nudEXPO.Value = DatasetChannels(i).EXPO
            rc(i).nudEPL.Value = DatasetChannels(i).EPL
            rc(i).nudEPH.Value = DatasetChannels(i).EPH
            rc(i).nudTRIM.Value = DatasetChannels(i).SUBTRIM
            rc(i).cbeREV.checked = DatasetChannels(i).REVERS
        Next

        nudID0.Value = DatasetConfig.TX_ID(0)
        nudID1.Value = DatasetConfig.TX_ID(1)
        nudID2.Value = DatasetConfig.TX_ID(2)
        ' The threshold is stored in tenths of a volt and shown in volts: 33 becomes 3.3.
        nudMIN_VBAT.Value = DatasetConfig.MIN_VBAT / 10
        LampBat.status = True
        LampCal.status = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Runs stick calibration as three packets: state 1 with status 1 to begin, state 2 after the
    ''' user holds the sticks centred, and state -1 with status 0 after the full sweep; each is sent
    ''' once the previous prompt is confirmed.
    ''' </summary>
    Private Sub btnCalibration_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalibration.Click
        If MsgBox("START CALIBRATION" & vbNewLine & "Press OK to Start", vbOKCancel, "Calibrating the sticks") = vbOK Then

            TimerRefresh.Stop()
            calibState = 1
            RcStatus = 1
            Calibration()
            MsgBox("move all sticks into the center-position and hold them" & vbNewLine & "then Press OK", vbOKOnly, "Calibrated the sticks")
            calibState = 2
            Calibration()
            MsgBox("move all sticks to all position" & vbNewLine & "then Press OK", vbOKOnly, "Calibrated the sticks")
            calibState = -1
            RcStatus = 0
            Calibration()
            ' Marks the dataset calibrated so WriteSettings sends the flag in its config packet;
            ' the EEPROM write then stores it, and the config re-read refreshes the lamp.
            DatasetConfig.IS_CALIB = True
            WriteSettings()
            RCSPquery(RC_EEPROM_WRITE)
            Thread.Sleep(10)
            RCSPquery(RC_CONFIG)
            TimerRefresh.Start()
        End If
    End Sub

    ''' <summary>
    ''' Requests identity, config and channels; the worker applies the replies, and they appear once
    ''' the restarted timer sees bUpdate.
    ''' </summary>
    Private Sub btnReadSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReadSettings.Click
        TimerRefresh.Stop()
        RCSPquery(RC_IDENT)
        RCSPquery(RC_CONFIG)
        RCSPquery(RC_DSCHANNELS)
        Thread.Sleep(10)
        TimerRefresh.Start()
    End Sub

    ''' <summary>
    ''' Sends all four channels and the config from the controls, then asks the device to store
    ''' them.
    ''' </summary>
    Private Sub btnWriteSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWriteSettings.Click
        TimerRefresh.Stop()
        Call WriteSettings()
        RCSPquery(RC_EEPROM_WRITE)
        Thread.Sleep(100)
        TimerRefresh.Start()

    End Sub


    ''' <summary>
    ''' Sends one RC_CALIBRATION packet with a two-byte payload: RcStatus, then the first byte that
    ''' BitConverter gives for calibState.
    ''' </summary>
    Public Sub Calibration()

        Dim SerialTemp(1) As Byte
        Dim index As Byte
        Dim checksum As Byte
        Dim OutBuf(10) As Byte


        index = 5
        checksum = 0

        OutBuf(0) = &H24
        OutBuf(1) = &H4D
        OutBuf(2) = &H3C
        checksum = 0

        OutBuf(3) = 2
        OutBuf(4) = RC_CALIBRATION

        OutBuf(5) = RcStatus
        index += 1

        SerialTemp = BitConverter.GetBytes(calibState)
        index += 1
        OutBuf(6) = SerialTemp(0)


        ' The checksum runs from the size byte through the last payload byte. With RcStatus 1 and
        ' calibState 1 on a little-endian host: 2 Xor 16 Xor 1 Xor 1 = 18.
        For i As Byte = 3 To index - 1
            checksum = checksum Xor OutBuf(i)
        Next i

        OutBuf(index) = checksum
        index += 1

        serialPort.Write(OutBuf, 0, index)

        serial_packet_tx_count = serial_packet_tx_count + 1
    End Sub

    ''' <summary>
    ''' Reads the channel rows and the ID and battery controls back into the datasets, then sends
    ''' four RC_SET_DSCHANNELS packets, one per channel, and one RC_SET_CONFIG packet; it does not
    ''' store them itself, so callers follow with RC_EEPROM_WRITE.
    ''' </summary>
    Public Sub WriteSettings()
        Dim SerialTemp(1) As Byte
        Dim index As Byte
        Dim checksum As Byte
        Dim OutBuf(31) As Byte
        Dim j As Byte
        Dim iCount As Byte = 0

        Do
            ' Convert.ToByte and ToSByte round the control values and throw OverflowException if a
            ' value leaves the byte or signed-byte range.
            DatasetChannels(iCount).DUAL = Convert.ToByte(rc(iCount).nudDUAL.Value)
            DatasetChannels(iCount).EXPO = Convert.ToSByte(rc(iCount).nudEXPO.Value)
            DatasetChannels(iCount).EPL = Convert.ToByte(rc(iCount).nudEPL.Value)
            DatasetChannels(iCount).EPH = Convert.ToByte(rc(iCount).nudEPH.Value)
            DatasetChannels(iCount).SUBTRIM = Convert.ToSByte(rc(iCount).nudTRIM.Value)
            DatasetChannels(iCount).REVERS = rc(iCount).cbeREV.checked

            OutBuf(0) = &H24
            OutBuf(1) = &H4D
            OutBuf(2) = &H3C
            checksum = 0
            index = 6
            ' Seven payload bytes: channel index, DUAL, EXPO, EPL, EPH, SUBTRIM, REVERS.
            OutBuf(3) = 7
            OutBuf(4) = RC_SET_DSCHANNELS
            OutBuf(5) = iCount
            OutBuf(index) = DatasetChannels(iCount).DUAL
            index += 1

            ' Signed values go out as their low byte in two's complement on a little-endian host:
            ' EXPO -20 is 0xFFEC as a Short, so 0xEC is sent.
            SerialTemp = BitConverter.GetBytes(CShort(DatasetChannels(iCount).EXPO))
            OutBuf(index) = SerialTemp(0)
            index += 1
            OutBuf(index) = DatasetChannels(iCount).EPL
            index += 1
            OutBuf(index) = DatasetChannels(iCount).EPH
            index += 1

            SerialTemp = BitConverter.GetBytes(CShort(DatasetChannels(iCount).SUBTRIM))
            OutBuf(index) = SerialTemp(0)
            index += 1

            OutBuf(index) = DatasetChannels(iCount).REVERS
            index += 1
            For j = 3 To index - 1
                checksum = checksum Xor OutBuf(j)
            Next j
            OutBuf(index) = checksum
            index += 1

            serialPort.Write(OutBuf, 0, index)
            ' A short pause separates the four channel packets; the send counter rises once for
            ' all four.
            Thread.Sleep(10)
            iCount += 1
        Loop Until iCount > 3
        serial_packet_tx_count += 1


        DatasetConfig.TX_ID(0) = Convert.ToByte(nudID0.Value)
        DatasetConfig.TX_ID(1) = Convert.ToByte(nudID1.Value)
        DatasetConfig.TX_ID(2) = Convert.ToByte(nudID2.Value)
        ' The volts value is sent in tenths: 3.3 becomes 33, and anything above 25.5 overflows the
        ' conversion.
        DatasetConfig.MIN_VBAT = Convert.ToByte(nudMIN_VBAT.Value * 10)

        checksum = 0
        index = 5
        OutBuf(0) = &H24
        OutBuf(1) = &H4D
        OutBuf(2) = &H3C
        OutBuf(3) = 5
        OutBuf(4) = RC_SET_CONFIG


        OutBuf(5) = DatasetConfig.TX_ID(0)
        index += 1
        OutBuf(6) = DatasetConfig.TX_ID(1)
        index += 1
        OutBuf(7) = DatasetConfig.TX_ID(2)
        index += 1
        OutBuf(8) = DatasetConfig.MIN_VBAT
        index += 1
        OutBuf(9) = DatasetConfig.IS_CALIB
        index += 1

        For i As Byte = 3 To index - 1
            checksum = checksum Xor OutBuf(i)
        Next i
        OutBuf(index) = checksum
        index += 1

        serialPort.Write(OutBuf, 0, index)

        serial_packet_tx_count += 1
        Thread.Sleep(5)
    End Sub


    ''' <summary>
    ''' Keeps the chosen port for the next start and closes Form2, which stays hidden during the
    ''' session.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Settings.SerialPort = cbSerialPort.Text
        Form2.Close()
    End Sub

    ''' <summary>
    ''' Builds the heading labels and the four channel rows into Panel1, then prepares the serial
    ''' port.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Form2.Hide()
        Dim j As Integer
        Dim i As Integer = 10
        Dim k As Integer = 10
        For j = 0 To 7
            controlLab(j) = New Label
            controlLab(j).AutoSize = True
            controlLab(j).Text = controlName(j)
            controlLab(j).ForeColor = Color.White
            controlLab(j).BackColor = Color.Transparent
            controlLab(j).Location = New System.Drawing.Point(controlLoc(j) + k, i)
            controlLab(j).Font = New Font("Courier New", 9)
            Panel1.Controls.Add(controlLab(j))
        Next

        ' Rows start 12 px below the headings and sit 27 px apart: y = 22, 49, 76, 103.
        i = i + 12
        For j = 0 To 3
            rc(j) = New FalconControl
            rc(j).labName.Text = chanName(j)
            rc(j).Location = New System.Drawing.Point(10, i)
            rc(j).labName.Font = New Font("Courier New", 9)
            ' Row 0 (Throttle) gets no DUAL or EXPO editing.
            If j = 0 Then
                rc(j).nudDUAL.Enabled = False
                rc(j).nudEXPO.Enabled = False
            End If
            i = i + 27
            Panel1.Controls.Add(rc(j))
        Next

        ' Both lamps stay off until GUI_updated turns them on after a connect.
        LampCal.Text = "Err Cal"
        LampBat.Text = "Low Bat"
        LampCal.status = False
        LampBat.status = False

        SerialPortSetup()

    End Sub

    ''' <summary>
    ''' Opens the status bar's web address; if starting it directly throws, the address is passed to
    ''' xdg-open instead.
    ''' </summary>
    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click
        Try
            System.Diagnostics.Process.Start("http://welnodor.example/")
        Catch ' Mono cannot open a web address by itself; the desktop's opener can
            System.Diagnostics.Process.Start("xdg-open", "http://welnodor.example/")
        End Try
    End Sub

End Class
