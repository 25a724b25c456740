' The receive parser in Form1.bkgWorker_DoWork: packets that must be counted as errors and not
' evaluated. A test writes them on the stand-in's end of the line, as a transmitter would send them.
Public Class ParserTests

    ' An RC_CONFIG packet with TX_ID 9 9 9, MIN_VBAT 100 and IS_CALIB 1; its checksum is 98.
    <Theory>
    <InlineData(&H3E, 99)>
    <InlineData(&H21, 98)>
    Public Sub BadChecksumOrErrorHeader_CountsAnErrorAndChangesNothing(direction As Byte, checksum As Byte)
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            Pump(Function() form.labPacketCrc.Text = "0" AndAlso CInt(form.labPacketReceiv.Text) > 0)
            line.Send(&H24, &H4D, direction, 5, 11, 9, 9, 9, 100, 1, checksum)
            Pump(Function() form.labPacketCrc.Text = "1")
            Assert.Equal({1, 2, 3}, DatasetConfig.TX_ID)
            Assert.False(DatasetConfig.IS_CALIB)
            Assert.Equal("1 2 3 6.6", TxConfig(form))
            Disconnect(form)
        End Using
    End Sub

    ' Channel 4 is one the transmitter does not have: the worker cannot evaluate the packet and
    ' ends, so the window must not stay connected with nothing arriving.
    <Fact>
    Public Sub PacketTheWorkerCannotEvaluate_EndsTheConnectionAndSaysSo()
        Using line As New StandIn()
            Dim form As Form1 = Connect(line)
            Pump(Function() CInt(form.labPacketReceiv.Text) > 0)
            line.Send(&H24, &H4D, &H3E, 14, 13, 4, 0, 0, 0, 0, 0, 0, 0, 100, 0, 100, 100, 0, 0, 99)
            Pump(Function() form.btnSerialPortConnect.Text = "Connect")
            Assert.Equal({"Error reading COM port"}, Dialogs)
            Assert.False(form.btnReadSettings.Enabled)
            form.Close()
        End Using
    End Sub

End Class
