' Declares the designer-managed part of a form derived from DataForm: its toolbar, legend and
' status-strip controls, margin constants, and the private state that pairs one set of per-subject
' values with another. X and Y values are each held per Bench.SubjectAddress in a SortedList keyed
' by Integer. Alongside them sit statistics, best-fit slope and offset, r-squared and correlation
' fields, crop settings and axis scaling values. Dispose is the only method with a body here; it
' releases the components container and then defers to DataForm.
Imports System.ComponentModel
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CorrelationForm
    Inherits DataForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class attach to these controls' events, and assigning
    ''' a different object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents numDeviationBars As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdAutoScale As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The status strip carries a start label, seven color labels and an end label, in that
    ''' declaration order.
    ''' </summary>
    Friend WithEvents statusColors As System.Windows.Forms.StatusStrip
    Friend WithEvents tlblStart As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblColor7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblEnd As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents optColorLightDark As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The X and Y drop-down buttons mirror each other, each holding the same five menu items:
    ''' Data, Stat, TimeGraph, BoxPlot and Histogram.
    ''' </summary>
    Friend WithEvents tbX As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbXData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbXStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbXTimeGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbXBoxPlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbXHistogram As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbY As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tbYData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbYStat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbYTimeGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbYBoxPlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbYHistogram As System.Windows.Forms.ToolStripMenuItem

    'List of constants
    Private Const LEFT_BUFFER As Integer = 70
    Private Const BOTTOM_BUFFER As Integer = 30
    Private Const TOP_BUFFER As Integer = 45
    Private Const RIGHT_BUFFER As Integer = 35
    Private Const X_TICK As Integer = 6
    Private Const Y_TICK As Integer = 4

    'Load indicator
    Private boolThinking As Boolean
    'Data properties
    Private DataMode As DataType
    Private ColorMode As Colorization
    Private intDotSize As Integer
    Private intDotOpacity As Integer
    Private strTitle As String
    ''' <summary>
    ''' These collections are created with the form instance, so they start empty rather than
    ''' Nothing, and items can be added without first checking for Nothing.
    ''' </summary>
    Private _Files As New List(Of String)
    Private _Measurements As New List(Of Integer)
    Private _Subjects As New List(Of Bench.SubjectAddress)
    ''' <summary>
    ''' For each subject, a SortedList keeps its Integer keys in ascending order, so walking the
    ''' entries yields values in key order; adding a key that already exists throws, so each key
    ''' appears at most once per subject.
    ''' </summary>
    Private _XData As New Dictionary(Of Bench.SubjectAddress, SortedList(Of Integer, Single))
    Private _YData As New Dictionary(Of Bench.SubjectAddress, SortedList(Of Integer, Single))
    ''' <summary>
    ''' Unlike the fields around it, this dictionary has no New, so it is Nothing until assigned and
    ''' must be checked before use.
    ''' </summary>
    Private _LabelData As Dictionary(Of String, Dictionary(Of Integer, List(Of Single)))
    Private _CurrentSubjects As New List(Of Bench.SubjectAddress)
    Private _CurrentLabels As New Dictionary(Of String, List(Of String))
    Private subjectActive As Bench.SubjectAddress
    Private labelActive As String
    Private boolStickyLegend As Boolean

    'Data
    Private intXMeasurement As Integer
    Private intYMeasurement As Integer
    Private strXUnits As String
    Private strYUnits As String
    Private statX As modMath.Statistics
    Private statY As modMath.Statistics
    ''' <summary>
    ''' Slope and offset are Single while r-squared and correlation are Double, so any expression
    ''' mixing them widens to Double.
    ''' </summary>
    Private sngBestFitSlope As Single
    Private sngBestFitOffset As Single
    Private boolBestFit As Boolean
    Private dblRSquared As Double
    Private dblCorrelation As Double
    Private boolUseCropping As Boolean
    Private intCropStart As Integer
    Private intCropEnd As Integer
    Private intCropRecords As Integer

    'Graph Scaling
    Private xMax As Single
    Private xMin As Single
    Private xSpan As Single
    Private xAutoMax As Single
    Private xAutoMin As Single
    Private xZoom1 As Single ' Zoomed value at left edge of x-axis
    Private xZoom2 As Single ' Zoomed value at right edge of x-axis
    ''' <summary>
    ''' The x pixel offsets are Integer while the y offsets below are Single, so x offsets can hold
    ''' only whole pixels.
    ''' </summary>
    Private xOffset1 As Integer  'Offset from left edge of x-axis to measured point in pixels
    Private xOffset2 As Integer  'Offset from right edge of x-axis to measured point in pixels
    Private xOffMin As Single ' Offset for Minimum x-axis value
    Private xOffMax As Single
    Private yMax As Single
    Private yMin As Single
    Private ySpan As Single
    Private yAutoMax As Single
    Private yAutoMin As Single
    Private yZoom1 As Single ' Zoomed value at bottom of y-axis
    Private yZoom2 As Single  ' Zoomed value at top of y-axis
    Private yOffset1 As Single 'Offset from bottom of y-axis to measured point in pixels
    Private yOffset2 As Single 'Offset from top of y-axis to measured point in pixels
    Private yOffMin As Single ' Offset for Minimum y-axis value
    Private yOffMax As Single

    'Graph spacing
    Private Space As Rectangle  'Dimensions of the final graph
    Private TrendSpace As Rectangle
    Private TrendOffset As Point
    Private TrendX As Single
    Private TrendY As Single

    'Color sorting
    Private SubjectColors As Dictionary(Of Integer, Integer)

    'Legend
    Private LegendButtons As New Dictionary(Of Bench.SubjectAddress, Button)
    ''' <summary>
    ''' LegendButtons is keyed by subject address and this one by label text, giving at most one
    ''' button per distinct key in each.
    ''' </summary>
    Private LabelLegendButtons As New Dictionary(Of String, Button)

    Private ttDelay As TimerType

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when called from a finalizer, and then managed objects such as
        ' components are left alone; AndAlso also skips the call when components was never
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so DataForm can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
