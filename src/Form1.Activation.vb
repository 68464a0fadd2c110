' Keeps this main form disabled while another form is shown, or hidden in controller mode, and
' hands focus to that form. When the form is enabled again, it applies pending sketch and shape
' work flagged by the g-flags.
Imports System.IO.Ports
Imports System.Windows.Forms.ToolTip
Imports System.Drawing.Drawing2D
Imports System.Math
Imports FTChip
Imports FTChipID


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Fields"

    Public Shared ListOfPaths As New List(Of List(Of CsPotrace.Curve))


#End Region

#Region "Form"

    Private Sub Form1_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Controller mode also hides this form, where the Form2 and Form3 cases only disable it.
        If controllermode Then
            Me.Enabled = False
            Me.Visible = False
            Form2.Focus()
            Exit Sub
        End If
        If formisclosing Then Exit Sub
        If Form2.Visible Then
            Me.Enabled = False
            Form2.Focus()
            Exit Sub
        End If
        If Form3.Visible Then
            Me.Enabled = False
            Form3.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub Form1_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Activate()
            Me.Focus()

            ' On a single-line If both statements run, so each flag is cleared only after its work
            ' runs.
            If gSizeSet Then PrepareSketch() : gSizeSet = False
            If gChanged Then ChangeShapeDef() : gChanged = False
            If form5mode = 2 Then ResizeSketch()

            ' LinesGenerated is saved and restored so that adjustimage cannot change it.
            Dim lg As Boolean = LinesGenerated
            If ImageTraced = False Then adjustimage()
            LinesGenerated = lg
        End If
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

#End Region

End Class
