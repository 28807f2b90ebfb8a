Imports System.Drawing.Drawing2D
Imports System.Linq

''' <summary>
''' The chart of the extraction processes' CPU use: each value given to AddValue (a percentage) is drawn as the newest
''' point at the right edge, SpacingInPixels apart, on a scale from 0 to 100; the older points move to the left and
''' drop out. The grid, the average line and the colours are the ChartStyle's.
''' </summary>
Public Class PerformanceChartControl
    Inherits UserControl

    Private ReadOnly m_Values As New List(Of Decimal)
    Private m_BorderStyle As Border3DStyle = Border3DStyle.Sunken
    Private m_ChartStyle As New PerfChartStyle

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        SpacingInPixels = 1
    End Sub

    Public Shadows Property BorderStyle As Border3DStyle
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal value As Border3DStyle)
            m_BorderStyle = value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property ChartStyle As PerfChartStyle
        Get
            Return m_ChartStyle
        End Get
    End Property

    ''' <summary>Absolute: the values are drawn on the fixed scale 0 to 100.</summary>
    Public Property ScaleMode As ScaleMode = ScaleMode.Absolute

    Public Property SpacingInPixels As Integer

    Public Property TimerInterval As Integer

    ''' <summary>Disabled: each value is drawn when it is added.</summary>
    Public Property TimerMode As TimerMode = TimerMode.Disabled

    ''' <summary>Adds the newest value; the chart keeps as many as its width shows.</summary>
    Public Sub AddValue(ByVal value As Decimal)
        m_Values.Add(Math.Max(0D, Math.Min(100D, value)))
        Dim nMax As Integer = Math.Max(1, Width \ Math.Max(1, SpacingInPixels) + 1)
        If m_Values.Count > nMax Then
            m_Values.RemoveRange(0, m_Values.Count - nMax)
        End If
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim rect As Rectangle = ClientRectangle
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Return

        Using brush As New LinearGradientBrush(rect, m_ChartStyle.BackgroundColorTop, m_ChartStyle.BackgroundColorBottom, LinearGradientMode.Vertical)
            g.FillRectangle(brush, rect)
        End Using
        g.SmoothingMode = If(m_ChartStyle.AntiAliasing, SmoothingMode.AntiAlias, SmoothingMode.None)

        ' The grid: a horizontal line every tenth of the scale, a vertical line every 10 points, moving with them.
        Dim nSpacing As Integer = Math.Max(1, SpacingInPixels)
        If m_ChartStyle.ShowHorizontalGridLines Then
            Using pen As Pen = m_ChartStyle.HorizontalGridPen.CreatePen()
                For i As Integer = 1 To 9
                    Dim y As Integer = rect.Height * i \ 10
                    g.DrawLine(pen, 0, y, rect.Width, y)
                Next
            End Using
        End If
        If m_ChartStyle.ShowVerticalGridLines Then
            Using pen As Pen = m_ChartStyle.VerticalGridPen.CreatePen()
                Dim nGrid As Integer = 10 * nSpacing
                Dim x As Integer = rect.Width - (m_Values.Count * nSpacing) Mod nGrid
                While x > 0
                    g.DrawLine(pen, x, 0, x, rect.Height)
                    x -= nGrid
                End While
            End Using
        End If

        If m_Values.Count > 1 Then
            Dim points(m_Values.Count - 1) As Point
            For i As Integer = 0 To m_Values.Count - 1
                points(i) = New Point(rect.Width - 1 - (m_Values.Count - 1 - i) * nSpacing, ValueToY(m_Values(i), rect.Height))
            Next
            Using pen As Pen = m_ChartStyle.ChartLinePen.CreatePen()
                g.DrawLines(pen, points)
            End Using
        End If
        If m_ChartStyle.ShowAverageLine AndAlso m_Values.Count > 0 Then
            Dim y As Integer = ValueToY(m_Values.Average(), rect.Height)
            Using pen As Pen = m_ChartStyle.AverageLinePen.CreatePen()
                g.DrawLine(pen, 0, y, rect.Width, y)
            End Using
        End If

        ControlPaint.DrawBorder3D(g, rect, m_BorderStyle)
    End Sub

    Private Shared Function ValueToY(ByVal value As Decimal, ByVal height As Integer) As Integer
        Return height - 1 - CInt((height - 1) * value / 100D)
    End Function

End Class

''' <summary>The colours, pens and lines that a PerformanceChartControl is drawn with.</summary>
Public Class PerfChartStyle
    Public Property AntiAliasing As Boolean
    Public Property BackgroundColorTop As Color = Color.Black
    Public Property BackgroundColorBottom As Color = Color.Black
    Public Property ShowAverageLine As Boolean
    Public Property ShowHorizontalGridLines As Boolean
    Public Property ShowVerticalGridLines As Boolean
    Public Property AverageLinePen As New ChartPen
    Public Property ChartLinePen As New ChartPen
    Public Property HorizontalGridPen As New ChartPen
    Public Property VerticalGridPen As New ChartPen
End Class

''' <summary>The colour, dash style and width of a line of the chart.</summary>
Public Class ChartPen
    Public Property Color As Color = Color.Lime
    Public Property DashStyle As DashStyle = DashStyle.Solid
    Public Property Width As Single = 1.0!

    Friend Function CreatePen() As Pen
        Return New Pen(Color, Width) With {.DashStyle = DashStyle}
    End Function
End Class

Public Enum ScaleMode
    Absolute
End Enum

Public Enum TimerMode
    Disabled
End Enum
