' Declares the form's shared state: drawing settings, running bounding-box extremes, shape path
' and definition lists, per-shape rotation, flip and polygon arrays, the sketch bitmap and hatch
' options. The constructor builds the designer controls, and Dispose releases the designer
' components before the base form.
Imports System.Diagnostics
Imports System.IO.Ports
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private t2lver As String = "v1.4b"

    Public ZDepth As Single = 1.0F
    Private FlatRes As Single = 0.1F
    Private gridsize As Integer = 10
    Private zoommag As Integer = 1
    Private SkipG01 As Boolean = False

    ''' <summary>
    ''' Maxima start very low and minima very high, so any real coordinate compared against them
    ''' replaces them; the g-prefixed set uses a narrower sentinel of 99999.
    ''' </summary>
    Public maxx As Single = -999999
    Public maxy As Single = -999999
    Public minx As Single = 999999
    Public miny As Single = 999999
    Public gmaxx As Single = -99999
    Public gmaxy As Single = -99999
    Public gminx As Single = 99999
    Public gminy As Single = 99999

    Private DXFshapes As Integer = 0
    Private dxfstartline As Integer = 0

    Public langlist As New List(Of String)
    Public profileslist As New List(Of String)
    Public gPath As New List(Of System.Drawing.Drawing2D.GraphicsPath)
    Private gObjects As Integer = 0
    Public gShapeDef As New List(Of String)
    Public gShapeSelected As Integer = -1
    Public sketchW As Integer = 400
    Public sketchH As Integer = 300
    Public gMagX As Integer = 1
    Public gMagY As Integer = 1
    ''' <summary>
    ''' Sized once when the field initializes, giving 400 by 300 with both magnifications at 1;
    ''' later changes to these fields do not resize it.
    ''' </summary>
    Dim SketchImage As New Bitmap(sketchW * gMagX, sketchH * gMagY)
    ''' <summary>
    ''' These arrays start with a single element at index 0.
    ''' </summary>
    Public gRotate(0) As Single
    Public gFlip(0) As Single
    Private atPolyGenerated(0) As Boolean
    Private atPolyParent(0) As Integer
    Private HelpPath As String = System.Windows.Forms.Application.StartupPath + "\resources\" + "ValleRio.chm"

    Private genHatch As Boolean = False
    Private hatchBackslash As Boolean = False
    Private hatchcustomval As Single = 0.5F

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
