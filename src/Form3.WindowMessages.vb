' Toggles the position readouts between machine coordinates and the other mode when either readout
' is double-clicked, keeping the menu check and saved setting in step. It also filters window
' messages so that, with the control box hidden, the form cannot be closed from the system menu or
' dragged by its caption, and it re-lays out controls on every resize.
Imports System.Drawing.Drawing2D

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Private Sub XPos_DoubleClick(sender As Object, e As EventArgs) Handles XPos.DoubleClick
        ' The menu check and My.Settings.lcmachcoord are both set from the new machinepos value,
        ' so all three stay equal.
        machinepos = Not machinepos

        If (machinepos) Then
            MachineCoordinatesToolStripMenuItem.Checked = True
        Else
            MachineCoordinatesToolStripMenuItem.Checked = False
        End If
        If (machinepos) Then
            My.Settings.lcmachcoord = True
        Else
            My.Settings.lcmachcoord = False
        End If

    End Sub

    Private Sub YPos_DoubleClick(sender As Object, e As EventArgs) Handles YPos.DoubleClick
        machinepos = Not machinepos
        If (machinepos) Then
            MachineCoordinatesToolStripMenuItem.Checked = True
        Else
            MachineCoordinatesToolStripMenuItem.Checked = False
        End If
        If (machinepos) Then
            My.Settings.lcmachcoord = True
        Else
            My.Settings.lcmachcoord = False
        End If

    End Sub


    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Integer = &HF060
        Const WM_NCLBUTTONDOWN As Integer = &HA1
        Const HTCAPTION As Integer = 2

        ' The close and caption-drag messages are dropped only while ControlBox is False.
        If m.Msg = WM_SYSCOMMAND Then
            If m.WParam.ToInt32 = SC_CLOSE Then
                If Not Me.ControlBox Then
                    Return
                End If
            End If
        End If
        If m.Msg = WM_NCLBUTTONDOWN Then
            If m.WParam.ToInt32 = HTCAPTION Then
                If Not Me.ControlBox Then
                    Return
                End If
            End If
        End If

        ' Every other message gets the base form's default handling.
        MyBase.WndProc(m)
    End Sub

    Private Sub Form3_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeElements()

    End Sub
End Class
