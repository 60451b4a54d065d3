' Stand-in for the bought control library NineRays.Win.Widgets (not served by any registry).
' Only the members RALLELIA sets or reads; each control draws what it holds.
Imports System.Drawing
Imports System.Windows.Forms

Namespace NineRays.Win.Widgets

    Public Enum BevelStyle
        None = 0
        Lowered = 1
        Sunken = 2
        Raised = 3
        Flat = 4
        Stencil = 5
        Button = 6
        ClickThrough = 7
        ThickRaisedInner = 8
    End Enum

    Public Enum ShapeKinds
        None = 0
        Rectangle = 1
    End Enum

    Public Class Bevel
        Public Property Style As BevelStyle = BevelStyle.None
        Public Property InnerBorder As Boolean
        Public Property OutterBorder As Boolean

        Friend Sub Draw(g As Graphics, r As Rectangle)
            Select Case Style
                Case BevelStyle.None, BevelStyle.Flat
                Case BevelStyle.Lowered, BevelStyle.Sunken, BevelStyle.Stencil
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Sunken)
                Case Else
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised)
            End Select
        End Sub
    End Class

    Public Class DigitsSettings
        Public Property ActiveColor As Color = Color.Lime
        Public Property InactiveColor As Color = Color.Black
        Public Property AntiAlias As Boolean
        Public Property DigitHeight As Integer = 20
        Public Property DigitWidth As Integer = 10
        Public Property DigitSpace As Integer = 2
        Public Property SegmentThickness As Integer = 3
    End Class

    ''' <summary>Base of the stand-in controls: double-buffered, repainted when Text changes.</summary>
    Public MustInherit Class WidgetBase
        Inherits Control
        Public ReadOnly Property Bevel As New Bevel

        Protected Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
    End Class

    ''' <summary>Shows its Text in the digits' active colour on the inactive colour.</summary>
    Public Class DigitalLED
        Inherits WidgetBase
        Public ReadOnly Property Digits As New DigitsSettings

        ''' <summary>
        ''' Draws Text as monospace text at 0.6 of DigitHeight, right-aligned, and ignores
        ''' DigitWidth, DigitSpace, SegmentThickness and AntiAlias; the library's control uses these
        ''' settings to draw segmented digits, so sizes and spacing on screen differ.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(Digits.InactiveColor)
            Using f As New Font(FontFamily.GenericMonospace, Math.Max(6, Digits.DigitHeight * 0.6F), FontStyle.Bold, GraphicsUnit.Pixel),
                  b As New SolidBrush(Digits.ActiveColor),
                  sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                e.Graphics.DrawString(Text, f, b, ClientRectangle, sf)
            End Using
            Bevel.Draw(e.Graphics, ClientRectangle)
        End Sub
    End Class

    ''' <summary>A vertical bar filled from the bottom to Value of Maximum.</summary>
    Public Class LevelBar
        Inherits WidgetBase
        Private m_Value As Integer
        Private m_Maximum As Integer = 100
        Public Property Smooth As Boolean
        Public Property StartColor As Color = Color.Blue
        Public Property MiddleColor As Color = Color.Green
        Public Property EndColor As Color = Color.Red

        Public Property Maximum As Integer
            Get
                Return m_Maximum
            End Get
            Set(value As Integer)
                m_Maximum = value
                Invalidate()
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return m_Value
            End Get
            Set(value As Integer)
                m_Value = Math.Max(0, Math.Min(value, m_Maximum))
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Dim h As Integer = If(m_Maximum > 0, CInt(ClientSize.Height * m_Value / m_Maximum), 0)
            If h > 0 Then
                Dim r As New Rectangle(0, ClientSize.Height - h, ClientSize.Width, h)
                Dim c As Color = If(m_Value * 3 < m_Maximum, StartColor, If(m_Value * 3 < m_Maximum * 2, MiddleColor, EndColor))
                Using b As New SolidBrush(c)
                    e.Graphics.FillRectangle(b, r)
                End Using
            End If
            Bevel.Draw(e.Graphics, ClientRectangle)
        End Sub
    End Class

    ''' <summary>A push button: its caption on its face colour, lit with HighlightColor under the mouse.</summary>
    Public Class MultimediaButton
        Inherits WidgetBase
        Private m_Hot As Boolean
        Public Property FaceColor As Color = SystemColors.Control
        Public Property HighlightColor As Color = SystemColors.ControlLight
        Public Property Shape As ShapeKinds = ShapeKinds.Rectangle

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            m_Hot = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            m_Hot = False
            Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(If(m_Hot AndAlso Enabled, HighlightColor, FaceColor))
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText),
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            Bevel.Draw(e.Graphics, ClientRectangle)
        End Sub
    End Class

End Namespace
