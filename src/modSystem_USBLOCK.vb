''' <summary>
''' The USB key lock. USB_LOCK_Flag is True only when the key-lock device finds the key; without
''' it a SAVE frame is only logged.
''' </summary>
Module modSystem_USBLOCK

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_USBLOCK"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public USB_LOCK_Flag As Boolean = False

    ''' <summary>
    ''' Made in gf_USBLOCK_Create and dropped in gf_USBLOCK_Dispose; gf_USBLOCK_Check asks it for
    ''' the key in between.
    ''' </summary>
    Private loKeyLock As KeyLockDevice

    '=============================================================================================================================================
    Public Function gf_USBLOCK_Create() As Boolean
        Try
            loKeyLock = New KeyLockDevice()
            ' The flag starts False; only a later gf_USBLOCK_Check can set it.
            USB_LOCK_Flag = False
            gf_USBLOCK_Create = True
        Catch ex As Exception
            gf_USBLOCK_Create = False
        End Try
    End Function

    Public Function gf_USBLOCK_Check() As Boolean
        Try
            ' Each check replaces the flag with the latest answer. Any exception, including a
            ' check before Create, clears the flag and is logged. The return value always equals
            ' the flag.
            USB_LOCK_Flag = loKeyLock.FindKey()
        Catch ex As Exception
            USB_LOCK_Flag = False
            Call gf_Log_Keep(SectionName, "키락 확인에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try
        gf_USBLOCK_Check = USB_LOCK_Flag
    End Function

    Public Function gf_USBLOCK_Dispose() As Boolean
        loKeyLock = Nothing
        USB_LOCK_Flag = False
        gf_USBLOCK_Dispose = True
    End Function

End Module
