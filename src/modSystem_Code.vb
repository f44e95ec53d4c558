''' <summary>
''' Fixed code lists, each entry "code:name".
''' </summary>
Module modSystem_Code

    '=============================================================================================================================================
    Public gsCodeDevices() As String
    Public gsCodeClass() As String
    Public gsCodeGateModes() As String

    Public gsDeviceCode As String = String.Empty
    Public gsDeviceName As String = String.Empty

    '=============================================================================================================================================
    Public Function gf_Code_Create() As Boolean
        ' Class codes have two digits and gate-mode codes one. Lookups compare strings, so "2"
        ' finds nothing in the class list while "02" does.
        gsCodeDevices = New String() {"00:없음", "01:차량번호인식기"}
        gsCodeClass = New String() {"00:미등록", "01:미인식", "02:등록", "03:제한"}
        gsCodeGateModes = New String() {"0:수동", "1:자동", "2:개방"}
        gf_Code_Create = True
    End Function

    Public Function gf_Code_Dispose() As Boolean
        gf_Code_Dispose = True
    End Function

    '=============================================================================================================================================
    ' 차량 구분 명칭 (없으면 "")
    '=============================================================================================================================================
    Public Function gf_Code_Class_Name(ByVal asClassID As String) As String
        ' "03" returns the fourth entry's name; an unknown or wrongly padded code returns "".
        gf_Code_Class_Name = gf_Code_Name(gsCodeClass, asClassID)
    End Function

    '=============================================================================================================================================
    ' "code:name" 목록에서 asCode 의 명칭 (없으면 "")
    '=============================================================================================================================================
    Public Function gf_Code_Name(ByVal asList() As String, ByVal asCode As String) As String
        ' The whole list is scanned and a repeated code returns its last match. If gf_Code_Create
        ' has not run, the list is Nothing and the For Each throws.
        gf_Code_Name = String.Empty
        For Each lsCode As String In asList
            If gf_Str_StrToCode(lsCode) = asCode Then
                gf_Code_Name = gf_Str_StrToDesc(lsCode)
            End If
        Next
    End Function

End Module
