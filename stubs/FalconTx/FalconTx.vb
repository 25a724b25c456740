' Stand-in for the FalconRC 4X transmitter, for trying and testing the program where no
' transmitter is attached. It sits on one end of a pseudo-terminal pair (made by socat) whose
' other end is the port that the program opens, reads RCSP requests ("$M<", size, command,
' payload, XOR checksum of size, command and payload) and answers them ("$M>", then the same
' layout). It keeps what RC_SET_CONFIG and RC_SET_DSCHANNELS send until RC_RESET_CONF, and writes
' every request it takes to standard error as "command payload...".
'
' Usage: mono FalconTx.exe PTY [STICK0 STICK1 STICK2 STICK3 [BATTERY]]
' The four stick bytes (0 to 255) and the battery byte (tenths of a volt) default to 128 and 74.
Module FalconTx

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

    ' TX_ID 0 to 2, MIN_VBAT in tenths of a volt, IS_CALIB.
    Dim config() As Byte
    ' The 14-byte RC_DSCHANNELS payload of each channel: index, ICN, MIN, MID and MAX (low byte
    ' first), DUAL, EXPO, EPL, EPH, SUBTRIM, REVERS.
    Dim channels(3)() As Byte
    Dim sticks() As Byte = {128, 128, 128, 128}
    Dim battery As Byte = 74
    ' Two streams on the line: one for reading and writing would send what it read back out.
    Dim lineIn, lineOut As Stream

    Sub Main(args() As String)
        For i As Integer = 1 To args.Length - 1
            If i <= 4 Then sticks(i - 1) = CByte(args(i)) Else battery = CByte(args(i))
        Next
        ResetConf()
        lineIn = New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        lineOut = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Do
            If NextByte() <> &H24 OrElse NextByte() <> &H4D OrElse NextByte() <> &H3C Then Continue Do
            Dim size As Byte = NextByte()
            Dim cmd As Byte = NextByte()
            Dim payload(size - 1) As Byte
            Dim checksum As Byte = size Xor cmd
            For i As Integer = 0 To size - 1
                payload(i) = NextByte()
                checksum = checksum Xor payload(i)
            Next
            If NextByte() <> checksum Then Continue Do
            Console.Error.WriteLine("{0} {1}", cmd, String.Join(" ", payload))

            Select Case cmd
                Case RC_IDENT
                    Answer(cmd, {230})
                Case RC_CONFIG
                    Answer(cmd, config)
                Case RC_RAW_CHANNELS
                    Answer(cmd, sticks)
                Case RC_DSCHANNELS
                    For Each channel As Byte() In channels
                        Answer(cmd, channel)
                    Next
                Case RC_BATTERY
                    Answer(cmd, {battery})
                Case RC_RESET_CONF
                    ResetConf()
                    Answer(cmd, {})
                Case RC_SET_CONFIG
                    config = payload
                    Answer(cmd, {})
                Case RC_SET_DSCHANNELS
                    ' index, DUAL, EXPO, EPL, EPH, SUBTRIM, REVERS
                    Array.Copy(payload, 1, channels(payload(0)), 8, 6)
                    Answer(cmd, {})
                Case RC_CALIBRATION, RC_EEPROM_WRITE
                    Answer(cmd, {})
            End Select
        Loop
    End Sub

    Sub ResetConf()
        config = {1, 2, 3, 66, 0}
        For i As Byte = 0 To 3
            channels(i) = {i, i, &HE8, &H3, &HDC, &H5, &HD0, &H7, 100, 0, 100, 100, 0, 0}
        Next
    End Sub

    ' Ends the stand-in when the line is gone.
    Function NextByte() As Byte
        Dim b As Integer = lineIn.ReadByte()
        If b < 0 Then End
        Return CByte(b)
    End Function

    Sub Answer(cmd As Byte, payload() As Byte)
        Dim packet As New List(Of Byte) From {&H24, &H4D, &H3E, CByte(payload.Length), cmd}
        packet.AddRange(payload)
        Dim checksum As Byte = 0
        For i As Integer = 3 To packet.Count - 1
            checksum = checksum Xor packet(i)
        Next
        packet.Add(checksum)
        lineOut.Write(packet.ToArray(), 0, packet.Count)
        lineOut.Flush()
    End Sub

End Module
