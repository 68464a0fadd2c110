' Declares the main window's controls and its shared state: a picture box, menus, toolbar buttons,
' a status strip and file dialogs held as WithEvents fields, then the image, output, feed,
' coordinate, text and vector fields the form works from. None of the fields has an initializer,
' so each starts at its type's default (False, 0, Nothing, or an all-zero structure) until it is
' assigned. Two native functions close the class: a GDI+ path call and the Windows execution-state
' call.
Imports System.IO
Imports System.IO.Ports
Imports System.ComponentModel
Imports CsPotrace
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports gTraceOutline
Imports System.Timers
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these controls are WithEvents fields, any handler with a Handles clause naming one
    ''' of them is attached when a control is assigned to the field and detached when the field is
    ''' reassigned or set to Nothing, so swapping an instance moves the handlers instead of
    ''' duplicating them.
    ''' </summary>
    Friend WithEvents PBOriginal As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveGCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustmentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateCWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateCCWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlipHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlipVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeedRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AutoZoomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LaserPowerminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResolutionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The dialogs live as fields, so properties such as FileName and InitialDirectory carry over
    ''' from one ShowDialog call to the next unless they are reset.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverlayDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageLabel As System.Windows.Forms.Label
    Friend WithEvents OutputLabel As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AdjustImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is a separate object from RotateCWToolStripMenuItem; a handler whose Handles clause
    ''' names only one of them does not run when the other is clicked, and the same holds for the
    ''' other paired rotate, flip and invert items.
    ''' </summary>
    Friend WithEvents RotateCWToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateCCWToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlipHToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlipVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OverrideDXFUnitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForceConversionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverseDXFPathsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverseDXFSegmentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DXFColorsForFeedRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DXFOptimizerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllowReverseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeStartPointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteDuplicatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedAutoJoinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransparencyToWhiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseAbsoluteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripTextBox only holds text, so code that reads it as a number has to parse it and
    ''' deal with empty or non-numeric input.
    ''' </summary>
    Friend WithEvents AbsCPA As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SkipMinimumPowerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SkipSketchTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SamplesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MmSquareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MmSquareToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MmDiameterCircleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PowerLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreyscaleImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SerpentinePatternToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IgnoreBulgesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AntiAliasDisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepDisplayOnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsomniaModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseLayersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableImageAdjustmentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SketchPseudoFilledToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PseudoFillOptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerticalLinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NarrowSpacingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WideSpacingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcludeOutlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrossHatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiagonalLinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilledcheckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PolishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton33 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CustomSpacingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Like AbsCPA, this box gives a string, and any spacing taken from it has to be parsed and
    ''' range-checked before it is used.
    ''' </summary>
    Friend WithEvents hatchcustomspacingvalue As System.Windows.Forms.ToolStripTextBox

    Public WookieMode As Boolean
    Private hardwareID As String
    Public hardwareIDH As String
    Private userHWK As String
    Private userKey As String
    Private userSubKey As String
    Private userKeyH As String
    Private chipID As Integer
    ''' <summary>
    ''' Declared as Integer rather than Boolean, so it can hold more than two states; it reads 0
    ''' until it is assigned.
    ''' </summary>
    Public userValid As Integer
    Public VectorMode As Boolean
    Public controllermode As Boolean
    Public StepSize As Integer
    Public PulseTime As Single
    Public LaserPower As Integer
    Public formisclosing As Boolean
    ''' <summary>
    ''' Each Bitmap wraps a native GDI+ image, and assigning a new one to a field does not dispose
    ''' the old one; dispose the previous bitmap first unless another field or a PictureBox still
    ''' refers to it, since disposing through one reference invalidates every other reference to the
    ''' same object.
    ''' </summary>
    Private OriginalImage As System.Drawing.Bitmap
    Private AdjustedImage As System.Drawing.Bitmap
    Private LoadedImage As System.Drawing.Bitmap
    Private TracedImage As System.Drawing.Bitmap
    Private origow As Double
    Private origoh As Double
    Private FrameMode As Integer
    ''' <summary>
    ''' These feed and power values are Integers; assigning a fractional result such as 1500 / 4 =
    ''' 375.0 is fine, but 2.5 rounds to 2 and 3.5 to 4, because Visual Basic rounds half to even on
    ''' narrowing conversion.
    ''' </summary>
    Public FeedRate As Integer
    Public FeedRate2 As Integer
    Public FeedRate3 As Integer
    Public LaserMin As Integer
    Public LaserMax As Integer
    ''' <summary>
    ''' These are Doubles, so sizes and ratios such as 4 / 3 keep their fractional part instead of
    ''' being truncated.
    ''' </summary>
    Public OutputW As Double
    Public OutputH As Double
    Public DefaultAspect As Double
    Public Resolution As Double
    Private iInverted As Boolean
    Private iRotated As Boolean
    Public quitprogram As Boolean
    Public Threshold As Single
    Public bvalue As Single
    Public cvalue As Single
    Public gvalue As Single
    Private line As String
    ''' <summary>
    ''' Single keeps about seven significant digits, so a value such as 1234.5678 cannot be stored
    ''' exactly and its last digit may change when printed.
    ''' </summary>
    Private coordX As Single
    Private coordY As Single
    Private PreTraceMode As Integer
    Private sz As Integer
    Private lastX As Single
    Private lastY As Single
    Private lastSz As Integer
    Private szChar As Char
    ''' <summary>
    ''' When these strings are built for output, format with an invariant culture, because ToString
    ''' follows the current culture and can write a comma as the decimal separator.
    ''' </summary>
    Private coordXStr As String
    Private coordYStr As String
    Private szStr As String
    Private LastLine As String
    Private SkippedData As Integer
    Private GenSketchCode As Boolean
    Private OSSkip As Integer
    Private repeats As Integer
    Private mpdelay As Integer
    ''' <summary>
    ''' These lists start as Nothing and must be created with New before Add or Count is called on
    ''' them, otherwise a NullReferenceException is thrown.
    ''' </summary>
    Private combinedFileLines As List(Of String)
    Public FileLines As List(Of String)
    Public LinesGenerated As Boolean
    Public VelocityModeApplied As Boolean
    Private RapidBlankApplied As Boolean
    Public GCodeOpened As Boolean
    Public GCodeSaved As Boolean
    ''' <summary>
    ''' Like the line lists, DXFPoints is Nothing until it is created.
    ''' </summary>
    Private DXFPoints As List(Of String)
    Public dxfscalex As Single
    Public dxfscaley As Single
    Public CenterOriginX As Single
    Public CenterOriginY As Single
    Public UseCenterAbs As Boolean
    Public xyshift As Integer
    Public prevconvmode As Integer
    Private VectorFileName As String
    Private arctextediting As Boolean
    Private savearctextline As String
    ''' <summary>
    ''' Point is a structure, so pt1 starts at (0, 0); pt1set is needed because (0, 0) is also a
    ''' real position and cannot mean unset.
    ''' </summary>
    Private pt1 As System.Drawing.Point
    Private pt1set As Boolean
    Private initpt1 As System.Drawing.Point
    Public SketchMode As Boolean
    Public SketchPlus As Boolean
    Public SkipM30 As Boolean
    Private SketchPlusDone As Boolean
    Public sloading As Boolean
    Private gText As String
    Public gSizeSet As Boolean
    Public gTextAlign As Integer
    Public form5mode As Integer
    Public gTemp As String
    Public gChanged As Boolean
    ''' <summary>
    ''' This is also a structure that defaults to (0, 0), so it reads as the origin until a position
    ''' is stored.
    ''' </summary>
    Private gMovePos As System.Drawing.Point
    Private TraceMode As Boolean
    Private ImageTraced As Boolean
    Private PolygonS As List(Of String)
    Private SketchLoading As Boolean
    Private convertpdfpath As String
    Private pdffile As String
    Private dxfautoload As Boolean
    Private gbrwarning As Boolean
    Private matchdxf2sketch As Boolean
    Private vfrp As Integer
    Private abscpav As Integer
    Private loadsamples As Integer
    ''' <summary>
    ''' RectangleF defaults to all zeros, which IsEmpty reports as True.
    ''' </summary>
    Private rCircle As System.Drawing.RectangleF
    Private bulge As Single

    ''' <summary>
    ''' Calls the GDI+ flat API to replace a path with its outline under the winding fill rule; the
    ''' HandleRef keeps the managed wrapper alive until the native call returns, the matrix can be
    ''' IntPtr.Zero for no transform, and the returned status is 0 on success.
    ''' </summary>
    Private Declare Unicode Function GdipWindingModeOutline Lib "gdiplus.dll" (ByVal path As HandleRef, ByVal matrix As IntPtr, ByVal flatness As Single) As Integer

    ''' <summary>
    ''' Returns the previous execution-state flags, or zero when the call fails; flags passed
    ''' together with ES_CONTINUOUS stay in force until a later call changes them, while a call
    ''' without it only resets the idle timers once.
    ''' </summary>
    Private Declare Function SetThreadExecutionState Lib "kernel32" (ByVal esFlags As EXECUTION_STATE) As EXECUTION_STATE
End Class
