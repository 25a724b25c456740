''' <summary>
''' What the transmitter reports and Form1 shows or sends back. bkgWorker fills it through
''' evaluateCommand, and WriteSettings and btnCalibration_Click fill it from the window.
''' </summary>
Module RcData

    Public Class RcConfig
        Public TX_ID(2) As Byte
        ' Tenths of a volt, e.g. 74 for 7.4 volts.
        Public MIN_VBAT As Byte
        Public IS_CALIB As Boolean
    End Class

    Public Structure RcChannel
        Public ICN As Byte
        Public MIN As UShort
        Public MID As UShort
        Public MAX As UShort
        Public DUAL As Byte
        Public EXPO As SByte
        Public EPL As Byte
        Public EPH As Byte
        Public SUBTRIM As SByte
        Public REVERS As Boolean
    End Structure

    Public iVersion As Integer
    ' Tenths of a volt, from RC_BATTERY.
    Public BatVoltage As Byte
    ' The four sticks scaled to 0 to 1000.
    Public PulseWidthChan(3) As Short
    ' The calibration step: 1, 2, then -1.
    Public calibState As Short
    Public RcStatus As Byte
    Public DatasetConfig As New RcConfig
    Public DatasetChannels(3) As RcChannel

End Module
