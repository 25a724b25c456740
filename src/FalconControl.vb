''' <summary>
''' One channel row of Form1: the name, DUAL, EXPO, the live bar, EPL, EPH, TRIM and REV, placed
''' under the headers that Form1_Load puts at controlLoc.
''' </summary>
Public Class FalconControl

End Class
