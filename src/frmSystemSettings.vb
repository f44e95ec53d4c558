Option Explicit On
Imports System.IO
Imports System.Text

''' <summary>
''' 시스템 설정: every key of IDEALPR.ini in a grid. 저장 writes them and applies them (frmMain
''' stops, the settings are read again, frmMain resets). The status poll and aging pause while this
''' screen is open.
''' </summary>
Public Class frmSystemSettings
    '-------------------------------------------------------------------------------
    ' 폼 변수 선언
    '-------------------------------------------------------------------------------
    Private SectionName As String = String.Empty
    Private loTable As DataTable

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim lsSection As String = String.Empty

        SectionName = UCase(Me.Name)
        gbAppSet = True

        ' The checkbox mirrors whether aging is running when the screen opens. Toggling it starts
        ' or stops frmMain's timer at once, not on save.
        chkAging.Checked = frmMain.AgingTimer.Enabled

        Try
            loTable = New DataTable()
            loTable.Columns.Add("구분")
            loTable.Columns.Add("항목")
            loTable.Columns.Add("설정값")
            ' The file is read as UTF-8, line by line. Lines that are neither a [section] header
            ' nor contain = are skipped, and keys that come before any header get an empty
            ' section.
            For Each lsLine As String In File.ReadAllLines(gf_Ini_Path(), Encoding.UTF8)
                lsLine = Trim(lsLine)
                If lsLine.StartsWith("[") And lsLine.EndsWith("]") Then
                    ' This strips the brackets: [CAMERA] gives CAMERA.
                    lsSection = Mid(lsLine, 2, lsLine.Length - 2)
                ElseIf InStr(lsLine, "=") > 0 Then
                    ' The line is split at the first = and both sides are trimmed. For example,
                    ' PORT = 5=6 gives key PORT and value 5=6.
                    loTable.Rows.Add(lsSection, Trim(Strings.Left(lsLine, InStr(lsLine, "=") - 1)), Trim(Mid(lsLine, InStr(lsLine, "=") + 1)))
                End If
            Next
            grdList.DataSource = loTable
            ' Section and key are locked so that only values can be edited, and the save writes
            ' each row back under the same section and key.
            grdList.Columns(0).ReadOnly = True
            grdList.Columns(1).ReadOnly = True
        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "시스템 설정 불러오기에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try

    End Sub

    Private Sub Form_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        gbAppSet = False

    End Sub

    Private Sub chkAging_CheckedChanged(sender As Object, e As EventArgs) Handles chkAging.CheckedChanged

        If chkAging.Checked Then
            frmMain.AgingTimer.Start()
        Else
            frmMain.AgingTimer.Stop()
        End If

    End Sub

    '-------------------------------------------------------------------------------
    ' 버튼이벤트 처리 시작
    '-------------------------------------------------------------------------------
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Try
            grdList.EndEdit()
            For Each loRow As DataRow In loTable.Rows
                ' Every row is written, whether it was edited or not.
                Call gf_Ini_Write(loRow(0).ToString, loRow(1).ToString, loRow(2).ToString)
            Next
            Call gf_Log_Keep(SectionName, "시스템 설정을 저장하였습니다.")

            ' frmMain is stopped before any module is rebuilt from the file just written.
            ' Form_Reset runs only after all of them are built, and an exception partway through
            ' skips the reset and is logged.
            Call frmMain.Form_Stop()

            Call gf_App_Create()
            Call gf_Code_Create()
            Call gf_Database_Create()
            Call gf_Image_Create()
            Call gf_Gate_Create()
            Call gf_Display_Create()
            Call gf_Camera_Create()
            Call gf_Engine_Create()
            ' Two COM ports and three LAN ports are rebuilt, by index.
            Call gf_ComPort_Create(1)
            Call gf_ComPort_Create(2)
            Call gf_LanPort_Create(1)
            Call gf_LanPort_Create(2)
            Call gf_LanPort_Create(3)

            Call frmMain.Form_Reset()

        Catch ex As Exception
            Call gf_Log_Keep(SectionName, "시스템 설정 저장에 실패하였습니다.(원인: " & ex.Message & ")")
        End Try

    End Sub

    Private Sub cmdAbout_Click(sender As Object, e As EventArgs) Handles cmdAbout.Click

        With frmSystemAbout
            If Not .Visible Then
                ' This centres the about box on this form. With this form at Left 100 and Width
                ' 800 and the box 400 wide, Left is 100 + 400 - 200 = 300.
                .Left = CInt(Me.Left + (Me.Width / 2.0) - (.Width / 2.0))
                .Top = CInt(Me.Top + (Me.Height / 2.0) - (.Height / 2.0))
                .Show(Me)
            Else
                .Focus()
            End If
        End With

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub
End Class
