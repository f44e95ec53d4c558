Imports System.Security.Cryptography

Module modSystem_Aes

    '=============================================================================================================================================
    Public goAes As Aes

    ''' <summary>
    ''' Fills the shared goAes and returns False instead of throwing if creation fails.
    ''' </summary>
    Public Function gf_Aes_Create() As Boolean
        Try
            goAes = Aes.Create()
            gf_Aes_Create = True
        Catch ex As Exception
            gf_Aes_Create = False
        End Try
    End Function

    ''' <summary>
    ''' If gf_Aes_Create never succeeded, goAes is Nothing, the call throws and this returns False.
    ''' A second dispose fails the same way.
    ''' </summary>
    Public Function gf_Aes_Dispose() As Boolean
        Try
            goAes.Dispose()
            goAes = Nothing
            gf_Aes_Dispose = True
        Catch ex As Exception
            gf_Aes_Dispose = False
        End Try
    End Function

End Module
