' Stand-in for the Windows Scripting Runtime's Scripting.FileSystemObject (COM), which Linux does not have.
' CreateObject("Scripting.FileSystemObject") finds this class by its ProgId. It holds only the members the
' program calls: GetDriveName, GetDrive, and a drive's IsReady and SerialNumber. The serial number is the
' filesystem ID that the system reports for the volume (statvfs f_fsid), so it is the same on every start.
Imports System.Runtime.InteropServices

<ComVisible(True), ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    ' The mount point of the volume that holds the path, as Windows answers "C:" for "C:\Program Files".
    Public Function GetDriveName(ByVal path As String) As String
        Dim best As String = "/"
        For Each line In File.ReadAllLines("/proc/self/mounts")
            Dim mnt = line.Split(" "c)(1).Replace("\040", " ")
            If (path = mnt OrElse path.StartsWith(mnt.TrimEnd("/"c) & "/")) AndAlso mnt.Length > best.Length Then best = mnt
        Next
        Return best
    End Function

    Public Function GetDrive(ByVal driveName As String) As Drive
        Return New Drive(driveName)
    End Function

End Class

Public Class Drive

    Private Declare Function statvfs Lib "libc" (ByVal path As String, ByVal buf As Byte()) As Integer

    Private ReadOnly root As String

    Public Sub New(ByVal driveName As String)
        root = driveName
    End Sub

    Public ReadOnly Property IsReady As Boolean
        Get
            Return Directory.Exists(root)
        End Get
    End Property

    ' The volume's filesystem ID folded to 32 bits, as a Windows volume serial number is.
    Public ReadOnly Property SerialNumber As Integer
        Get
            Dim buf(255) As Byte
            If statvfs(root, buf) <> 0 Then Return 0
            Dim fsid As ULong = BitConverter.ToUInt64(buf, 64)
            Return CInt(((fsid >> 32) Xor (fsid And &HFFFFFFFFUL)) And &H7FFFFFFFUL)
        End Get
    End Property

End Class
