' Stand-in for the FTDI chip-ID library (FTChipID), a Windows DLL that reads the ID of an attached FTDI
' USB chip (the security dongle). This machine has no such device: GetNumDevices reports none, and asking
' for a chip ID raises ChipIDException.
Namespace Global.FTChipID

    Public Class ChipIDException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ChipID

        Public Shared Sub GetNumDevices(ByRef numDevices As Integer)
            numDevices = 0
        End Sub

        Public Shared Sub GetDeviceChipID(ByVal index As Integer, ByRef chipID As Integer)
            Throw New ChipIDException("FT_DEVICE_NOT_FOUND")
        End Sub

    End Class

End Namespace
