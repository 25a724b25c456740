' Stand-in for the MWGUIControl control library, a third-party library that no package registry
' serves. It holds only what Form1 uses: MyButton, the window's buttons, and Lamp, the indicator
' lights. The root namespace MWGUIControl gives them the names Form1.Designer.vb uses.

''' <summary>A push button of the window.</summary>
Public Class MyButton
    Inherits Button
End Class

''' <summary>
''' An indicator light with its Text on it: dark while status is False; while status is True,
''' red when IndicatorColor is True (a warning such as "Low Bat" or "Err Cal") and green when
''' it is False.
''' </summary>
Public Class Lamp
    Inherits Control

    Private bIndicatorColor As Boolean
    Private bStatus As Boolean

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.Transparent
    End Sub

    Public Property IndicatorColor As Boolean
        Get
            Return bIndicatorColor
        End Get
        Set(value As Boolean)
            bIndicatorColor = value
            Invalidate()
        End Set
    End Property

    Public Property status As Boolean
        Get
            Return bStatus
        End Get
        Set(value As Boolean)
            bStatus = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim light As Color = Color.FromArgb(60, 60, 60)
        If bStatus Then light = If(bIndicatorColor, Color.Red, Color.LimeGreen)
        Using fill As New SolidBrush(light)
            e.Graphics.FillRectangle(fill, 0, 0, Width - 1, Height - 1)
        End Using
        e.Graphics.DrawRectangle(Pens.Black, 0, 0, Width - 1, Height - 1)
        TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(bStatus, Color.Black, Color.Gray),
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class
