''' <summary>
''' Loads the gate settings from the [GATE] INI section into public strings at start-up. The
''' defaults are "" for the name, "1" for code, mode and open code, and "01" for the type. The
''' mode's display name is looked up from the mode code just read, so it always matches that value.
''' A failure is logged and returns False, leaving fields already read in place. gf_Gate_Dispose
''' holds nothing to release and always returns True.
''' </summary>
Module modSystem_Gate

    '=============================================================================================================================================
    Private SectionName As String = "SYSTEM_GATE"
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public gsGateName As String = String.Empty
    Public gsGateCode As String = String.Empty
    ''' <summary>01 entry, 02 exit.</summary>
    Public gsGateTypeCode As String = String.Empty
    ''' <summary>0 never opens, 1 by the open code, 2 always opens.</summary>
    Public gsGateModeCode As String = String.Empty
    Public gsGateModeName As String = String.Empty
    Public gsGateOpenCode As String = String.Empty

    '=============================================================================================================================================
    Public Function gf_Gate_Create() As Boolean
        Try
            gsGateName = gf_Ini_Read("GATE", "NAME", "")
            gsGateCode = gf_Ini_Read("GATE", "CODE", "1")
            gsGateTypeCode = gf_Ini_Read("GATE", "TYPE", "01")
            gsGateModeCode = gf_Ini_Read("GATE", "MODE", "1")
            gsGateOpenCode = gf_Ini_Read("GATE", "OPEN", "1")

            gsGateModeName = gf_Code_Name(gsCodeGateModes, gsGateModeCode)

            gf_Gate_Create = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "출입문 설정 불러오기에 실패하였습니다.(원인: " & ex.Message & ")")
            gf_Gate_Create = False
        End Try
    End Function

    Public Function gf_Gate_Dispose() As Boolean
        gf_Gate_Dispose = True
    End Function

End Module
