' STAND-IN: the USB key-lock device. No key-lock hardware or driver is on this machine, so this
' stand-in never finds a key: the station's key check stays in force.
Public Class KeyLockDevice

    Public Function FindKey() As Boolean
        Return False
    End Function

End Class
