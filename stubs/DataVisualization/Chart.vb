' Stand-in for the Chart control of System.Windows.Forms.DataVisualization. Mono's assembly of that
' name is a shell (Chart.BeginInit throws NotImplementedException) and no package serves the control
' for net48, so this holds only what Form1 uses: the chart keeps the points that it is given and
' paints each series as a plain line across its area. No axes, labels, legend or cursors.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

  Public Enum Docking
    Top
  End Enum

  Public Enum SeriesChartType
    Area
  End Enum

  Public Class Cursor
    Public Property IsUserSelectionEnabled As Boolean
  End Class

  Public Class ChartArea
    Public Property Name As String
    Public ReadOnly Property CursorX As New Cursor
    Public ReadOnly Property CursorY As New Cursor
  End Class

  Public Class Legend
    Public Property Name As String
    Public Property Docking As Docking
  End Class

  Public Class DataPoint
    Public Property AxisLabel As String
    Public Property YValues As Double()
  End Class

  Public Class DataPointCollection
    Inherits Collection(Of DataPoint)

    Friend oChart As Chart

    ''' <summary>
    ''' Takes one Y value and returns nothing, unlike the library's AddXY, which accepts several Y
    ''' values and returns the index of the new point.
    ''' </summary>
    Public Sub AddXY(ByVal oXValue As Object, ByVal oYValue As Object)
      Me.Add(New DataPoint With {.AxisLabel = Convert.ToString(oXValue), .YValues = New Double() {Convert.ToDouble(oYValue)}})
    End Sub

    Protected Overrides Sub InsertItem(ByVal iIndex As Integer, ByVal oItem As DataPoint)
      MyBase.InsertItem(iIndex, oItem)
      If oChart IsNot Nothing Then oChart.Invalidate()
    End Sub

    Protected Overrides Sub ClearItems()
      MyBase.ClearItems()
      If oChart IsNot Nothing Then oChart.Invalidate()
    End Sub
  End Class

  Public Class Series
    Public Property Name As String
    Public Property ChartArea As String
    Public Property Legend As String
    ''' <summary>
    ''' Defaults to Area here, as the enum's only member, whereas the library's Series starts as
    ''' Column.
    ''' </summary>
    Public Property ChartType As SeriesChartType
    Public ReadOnly Property Points As New DataPointCollection
  End Class

  Public Class SeriesCollection
    Inherits Collection(Of Series)

    Private ReadOnly oChart As Chart

    Friend Sub New(ByVal oOwner As Chart)
      oChart = oOwner
    End Sub

    Protected Overrides Sub InsertItem(ByVal iIndex As Integer, ByVal oItem As Series)
      oItem.Points.oChart = oChart
      MyBase.InsertItem(iIndex, oItem)
    End Sub
  End Class

  Public Class Chart
    Inherits Control
    Implements ISupportInitialize

    Private Shared ReadOnly aColors() As Color = {Color.SteelBlue, Color.OrangeRed, Color.ForestGreen}

    Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
    Public ReadOnly Property Legends As New Collection(Of Legend)
    Public ReadOnly Property Series As SeriesCollection

    Public Sub New()
      Series = New SeriesCollection(Me)
      Me.BackColor = Color.White
      Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    'scale every series to the lowest and highest value of the chart and draw it as one line
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
      MyBase.OnPaint(e)
      Dim dMin As Double = Double.MaxValue
      Dim dMax As Double = Double.MinValue
      For Each oSeries As Series In Me.Series
        For Each oPoint As DataPoint In oSeries.Points
          dMin = Math.Min(dMin, oPoint.YValues(0))
          dMax = Math.Max(dMax, oPoint.YValues(0))
        Next
      Next
      If dMax = dMin Then dMax = dMin + 1
      Dim oArea As Rectangle = Rectangle.Inflate(Me.ClientRectangle, -10, -10)
      For i As Integer = 0 To Me.Series.Count - 1
        Dim oPoints As DataPointCollection = Me.Series(i).Points
        If oPoints.Count > 1 Then
          Dim aLine(oPoints.Count - 1) As PointF
          For j As Integer = 0 To oPoints.Count - 1
            aLine(j) = New PointF(oArea.Left + CSng(oArea.Width * j / (oPoints.Count - 1)), oArea.Bottom - CSng(oArea.Height * (oPoints(j).YValues(0) - dMin) / (dMax - dMin)))
          Next
          Using oPen As New Pen(aColors(i Mod aColors.Length), 2)
            e.Graphics.DrawLines(oPen, aLine)
          End Using
        End If
      Next
    End Sub
  End Class

End Namespace
