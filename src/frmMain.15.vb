' Pushes the access-time schedule stored in the Settings table to door terminals and removes or
' uploads single users, choosing one of three device families by checking which shared type list
' holds the device type. term_setTZ reads the row with Cod 8, takes the per-day flags from Val1
' and four boundary times from Val2 to Val5, and builds three back-to-back time zones from them.
' It then writes those zones to the terminal and builds groups 2 to 8 from combinations of them.
' Failures are added to a counter passed by reference rather than thrown. The user helpers return
' True only when the terminal reports success.
Imports System.Data.SQLite
Imports System.Windows.Forms.DataVisualization.Charting
Imports Newtonsoft.Json
Imports CVIOACCESS_COM
Imports System.Security.Cryptography
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports tscore
Imports CModule.Devices
Imports CModule.Devices.AVCom
Imports CModule
Imports ToolKit
Imports ToolKit.JsonWriter

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if errori is still 0 at the end, and that includes the value the caller
    ''' passed in. If errori is already nonzero on entry, each branch skips every write and the
    ''' function returns False. A device type found in none of the three lists gets no writes, so
    ''' the result then depends only on the incoming errori.
    ''' </summary>
    Public Function term_setTZ(ByRef cn As SQLiteConnection, device As IA_Device, Optional ByRef errori As Integer = 0) As Boolean

        If devices_shared.devList_CV.Contains(device.devType) Then
            ' Status output shared by every CVSetTimeSegment call below; any nonzero value after a
            ' call counts as one error.
            Dim p As Integer
            Dim cv As TCVIOACCESS_COM
            cv = CType(device, CV_Device).CV

            Dim tz_id As String = ""

            Dim tz_1_from_h As String = ""
            Dim tz_1_to_h As String = ""

            Dim tz_2_from_h As String = ""
            Dim tz_2_to_h As String = ""

            Dim tz_3_from_h As String = ""
            Dim tz_3_to_h As String = ""

            Try
                ' When the Cod 8 row is missing, one error is counted and nothing is written. A
                ' Val1 that is too short or a time that CInt cannot convert throws, and the Catch
                ' counts that as one error too.
                Dim dtTemp As DataTable = mdlSQL.FillFromDA("SELECT * FROM Settings WHERE Cod = 8 LIMIT 1", cn)
                If dtTemp.Rows.Count = 1 Then
                    With dtTemp.Rows(0)
                        tz_id = .Item("Val1").ToString
                        ' Val1 needs at least seven characters or Substring throws. The result
                        ' always has exactly seven: for example "ABCDEFG" becomes "GABCDEF".
                        tz_id = tz_id.Substring(6, 1) & tz_id.Substring(0, 6)
                        'All'inizio tiro l'ultimo bit 

                        Dim temp() As String = Nothing

                        ' temp(0) and temp(1) are used below as hour and minute. Start times are
                        ' plain concatenations of the two parts, so they are four digits only when
                        ' scriviHM returns two-digit parts.
                        scriviHM(.Item("Val2").ToString, temp)
                        tz_1_from_h = temp(0) & temp(1)
                        scriviHM(.Item("Val3").ToString, temp)
                        ' Zone 1 ends one minute before the Val3 time. Hour 12 and minute 0 give
                        ' 11:59, formatted "1159". Hour 0 and minute 0 roll back to 23:59 of the
                        ' day before, which formats as "2359" because the format drops the date.
                        tz_1_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1)) - 1), "HHmm")

                        ' temp still holds the Val3 parts here, so zone 2 starts exactly one
                        ' minute after zone 1 ends and the two zones never overlap.
                        tz_2_from_h = temp(0) & temp(1)
                        scriviHM(.Item("Val4").ToString, temp)
                        tz_2_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1)) - 1), "HHmm")

                        ' temp now holds Val4, which starts zone 3 right after zone 2's end, built
                        ' the same way.
                        tz_3_from_h = temp(0) & temp(1)
                        scriviHM(.Item("Val5").ToString, temp)
                        ' Unlike zones 1 and 2, zone 3 ends at the Val5 time itself, with no
                        ' minute subtracted.
                        tz_3_to_h = temp(0) & temp(1)

                    End With
                Else
                    errori += 1
                End If
                dtTemp.Dispose()
            Catch ex As Exception
                errori += 1
            End Try

            If errori = 0 Then
                ' Makes 8 × 8 = 64 calls, one per day slot and group. The rotated flag string has
                ' only seven characters, so slot 7 reuses the flag at position 0, which is the
                ' last character of Val1.
                For index As Integer = 0 To 7
                    For i As Integer = 1 To 8
                        Dim indxt As Integer = index
                        If indxt = 7 Then indxt = 0

                        ' Only a "0" flag gives the day its zone times. Any other character writes
                        ' the group-1 pattern for every group on that day.
                        If tz_id.Substring(indxt, 1) = "0" Then

                            ' Only days that get zone times are logged.
                            WriteLog(String.Format("SetTZ({0})", i), False)

                            Select Case i
                                Case 1
                                    ' Group 1 always gets the same fixed 40-character pattern,
                                    ' whatever the Settings row holds.
                                    cv.CVSetTimeSegment(0, "0001000000010000000100000001000000010000", i, index, p)
                                Case 2 'tz 1-2-3
                                    ' Each argument is 40 characters: five 8-character from/to
                                    ' slots, with unused slots filled from the group-1 pattern.
                                    ' Group 2 is a single span from the start of zone 1 to the end
                                    ' of zone 3.
                                    cv.CVSetTimeSegment(0, tz_1_from_h & tz_3_to_h &
                                                    "00010000000100000001000000010000", i, index, p)
                                Case 3 'tz 1
                                    cv.CVSetTimeSegment(0, tz_1_from_h & tz_1_to_h &
                                                    "00010000000100000001000000010000", i, index, p)
                                Case 4 'tz 2
                                    cv.CVSetTimeSegment(0, tz_2_from_h & tz_2_to_h &
                                                    "00010000000100000001000000010000", i, index, p)
                                Case 5 'tz 3
                                    cv.CVSetTimeSegment(0, tz_3_from_h & tz_3_to_h &
                                                    "00010000000100000001000000010000", i, index, p)
                                Case 6 ' tz 1 - 2
                                    ' Two spans take 16 characters, so only 24 characters of
                                    ' filler follow to keep the length at 40.
                                    cv.CVSetTimeSegment(0, tz_1_from_h & tz_1_to_h & tz_2_from_h & tz_2_to_h &
                                                        "000100000001000000010000", i, index, p)
                                Case 7 ' tz 1 - 3
                                    cv.CVSetTimeSegment(0, tz_1_from_h & tz_1_to_h & tz_3_from_h & tz_3_to_h &
                                                        "000100000001000000010000", i, index, p)
                                Case 8 ' tz 2 - 3
                                    cv.CVSetTimeSegment(0, tz_2_from_h & tz_2_to_h & tz_3_from_h & tz_3_to_h &
                                                        "000100000001000000010000", i, index, p)
                            End Select

                        Else
                            'se nn supportato, lo setto a 0

                            cv.CVSetTimeSegment(0, "0001000000010000000100000001000000010000", i, index, p)
                        End If

                        ' A failed call is counted but the loops keep going, so one rejected
                        ' segment does not stop the remaining writes.
                        If p <> 0 Then
                            errori += 1
                        End If
                    Next
                Next
            End If

        ElseIf devices_shared.devList_AV.Contains(device.devType) Then

            Dim av As IAVInterop
            av = CType(device, AVOld_Device).AV

            Dim tz_id As String = ""

            Dim tz_1_from_h As String = ""
            Dim tz_1_to_h As String = ""

            Dim tz_2_from_h As String = ""
            Dim tz_2_to_h As String = ""

            Dim tz_3_from_h As String = ""
            Dim tz_3_to_h As String = ""

            Try
                Dim dtTemp As DataTable = mdlSQL.FillFromDA("SELECT * FROM Settings WHERE Cod = 8 LIMIT 1", cn)
                If dtTemp.Rows.Count = 1 Then
                    With dtTemp.Rows(0)
                        ' Val1 is used without rotation here, so flag positions 0 to 6 map
                        ' straight to day entries 0 to 6. It still needs at least seven
                        ' characters.
                        tz_id = .Item("Val1").ToString

                        Dim temp() As String = Nothing

                        scriviHM(.Item("Val2").ToString, temp)
                        ' The "HH:mm" format puts the hour at Substring(0, 2) and the minute at
                        ' Substring(3, 2) later on. For example, 8 and 5 give "08:05".
                        tz_1_from_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")
                        scriviHM(.Item("Val3").ToString, temp)
                        tz_1_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1)) - 1), "HH:mm")

                        ' temp still holds Val3, so zone 2 starts one minute after zone 1 ends, as
                        ' in the other branch.
                        tz_2_from_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")
                        scriviHM(.Item("Val4").ToString, temp)
                        tz_2_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1)) - 1), "HH:mm")

                        tz_3_from_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")
                        scriviHM(.Item("Val5").ToString, temp)
                        ' Zone 3 again ends at the Val5 time itself, with no minute subtracted.
                        tz_3_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")

                    End With
                Else
                    errori += 1
                End If
                dtTemp.Dispose()
            Catch ex As Exception
                errori += 1
            End Try

            If errori = 0 Then
                ' Each array has seven entries, indexes 0 to 6, one per day, and each zone gets
                ' its own array.
                Dim arrTimeZ(6) As CKT_AV.TIMESECT

                Dim arrTimeZ_2(6) As CKT_AV.TIMESECT

                Dim arrTimeZ_3(6) As CKT_AV.TIMESECT

                For i As Integer = 0 To 6

                    ' A day whose flag does not convert to True gets the zone times. The other
                    ' days get 00:00–00:00 in all three zones.
                    If Not tz_id.Substring(i, 1).ToBool Then

                        ' The two-digit substrings are converted implicitly when they are assigned
                        ' to the hour and minute fields, so "08" is stored as 8.
                        arrTimeZ(i).bHour = tz_1_from_h.Substring(0, 2)
                        arrTimeZ(i).bMinute = tz_1_from_h.Substring(3, 2)
                        arrTimeZ(i).eHour = tz_1_to_h.Substring(0, 2)
                        arrTimeZ(i).eMinute = tz_1_to_h.Substring(3, 2)

                        arrTimeZ_2(i).bHour = tz_2_from_h.Substring(0, 2)
                        arrTimeZ_2(i).bMinute = tz_2_from_h.Substring(3, 2)
                        arrTimeZ_2(i).eHour = tz_2_to_h.Substring(0, 2)
                        arrTimeZ_2(i).eMinute = tz_2_to_h.Substring(3, 2)

                        arrTimeZ_3(i).bHour = tz_3_from_h.Substring(0, 2)
                        arrTimeZ_3(i).bMinute = tz_3_from_h.Substring(3, 2)
                        arrTimeZ_3(i).eHour = tz_3_to_h.Substring(0, 2)
                        arrTimeZ_3(i).eMinute = tz_3_to_h.Substring(3, 2)
                    Else
                        arrTimeZ(i).bHour = 0
                        arrTimeZ(i).bMinute = 0
                        arrTimeZ(i).eHour = 0
                        arrTimeZ(i).eMinute = 0

                        arrTimeZ_2(i).bHour = 0
                        arrTimeZ_2(i).bMinute = 0
                        arrTimeZ_2(i).eHour = 0
                        arrTimeZ_2(i).eMinute = 0

                        arrTimeZ_3(i).bHour = 0
                        arrTimeZ_3(i).bMinute = 0
                        arrTimeZ_3(i).eHour = 0
                        arrTimeZ_3(i).eMinute = 0
                    End If
                Next
                ' Sections 1, 2 and 3 are written in that order and each must return 1 before the
                ' next is tried. The first failure adds one error and skips the remaining sections
                ' and all groups.
                If av.CKT_SetTimeSection(0, 1, arrTimeZ) = 1 Then
                    If av.CKT_SetTimeSection(0, 2, arrTimeZ_2) = 1 Then
                        If av.CKT_SetTimeSection(0, 3, arrTimeZ_3) = 1 Then


                            ' Groups 2 to 8 list up to four section numbers, with 0 in unused
                            ' slots. They follow the same zone combinations as the CV cases. Group
                            ' 1 is not written here.
                            For i As Integer = 2 To 8
                                Dim tz_Group_id(3) As Integer

                                Select Case i
                                    Case 2 'tz 1-2-3
                                        tz_Group_id(0) = 1
                                        tz_Group_id(1) = 2
                                        tz_Group_id(2) = 3
                                        tz_Group_id(3) = 0
                                    Case 3
                                        tz_Group_id(0) = 1
                                        tz_Group_id(1) = 0
                                        tz_Group_id(2) = 0
                                        tz_Group_id(3) = 0
                                    Case 4
                                        tz_Group_id(0) = 2
                                        tz_Group_id(1) = 0
                                        tz_Group_id(2) = 0
                                        tz_Group_id(3) = 0
                                    Case 5
                                        tz_Group_id(0) = 3
                                        tz_Group_id(1) = 0
                                        tz_Group_id(2) = 0
                                        tz_Group_id(3) = 0
                                    Case 6 ' tz 1 - 2
                                        tz_Group_id(0) = 1
                                        tz_Group_id(1) = 2
                                        tz_Group_id(2) = 0
                                        tz_Group_id(3) = 0
                                    Case 7  'tz 1 - 3
                                        tz_Group_id(0) = 1
                                        tz_Group_id(1) = 3
                                        tz_Group_id(2) = 0
                                        tz_Group_id(3) = 0

                                    Case 8 ' tz 2 - 3
                                        tz_Group_id(0) = 2
                                        tz_Group_id(1) = 3
                                        tz_Group_id(2) = 0
                                        tz_Group_id(3) = 0
                                End Select
                                ' The first group the terminal rejects ends the loop, so later
                                ' groups are left as they were on the device.
                                If av.CKT_SetGroup(0, i, tz_Group_id) <> 1 Then
                                    errori += 1
                                    Exit For
                                End If
                            Next
                        Else
                            errori += 1
                        End If
                    Else
                        errori += 1
                    End If
                Else
                    errori += 1
                End If
            End If
        ElseIf devices_shared.devList_AVCom.Contains(device.devType) Then
            ' The implicit conversion to AVCom_Device relies on the type-list check above.
            Dim av As AVCom_Device = device

            Dim tz_id As String = ""

            Dim tz_1_from_h As String = ""
            Dim tz_1_to_h As String = ""

            Dim tz_2_from_h As String = ""
            Dim tz_2_to_h As String = ""

            Dim tz_3_from_h As String = ""
            Dim tz_3_to_h As String = ""

            Try
                Dim dtTemp As DataTable = mdlSQL.FillFromDA("SELECT * FROM Settings WHERE Cod = 8 LIMIT 1", cn)
                If dtTemp.Rows.Count = 1 Then
                    With dtTemp.Rows(0)
                        tz_id = .Item("Val1").ToString

                        Dim temp() As String = Nothing

                        scriviHM(.Item("Val2").ToString, temp)
                        tz_1_from_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")
                        scriviHM(.Item("Val3").ToString, temp)
                        tz_1_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1)) - 1), "HH:mm")

                        tz_2_from_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")
                        scriviHM(.Item("Val4").ToString, temp)
                        tz_2_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1)) - 1), "HH:mm")

                        tz_3_from_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")
                        scriviHM(.Item("Val5").ToString, temp)
                        tz_3_to_h = Format(Today.Date.AddHours(CInt(temp(0))).AddMinutes(CInt(temp(1))), "HH:mm")

                    End With
                Else
                    errori += 1
                End If
                dtTemp.Dispose()
            Catch ex As Exception
                errori += 1
            End Try

            If errori = 0 Then
                ' One period is built per zone, with serial numbers 1 to 3; the team entries below
                ' refer to them by those numbers.
                Dim pt_1 As CCHEX_SET_PERIOD_TIME_STRU_EXT_INF = AVCom_PreparePeriod(1)
                Dim pt_2 As CCHEX_SET_PERIOD_TIME_STRU_EXT_INF = AVCom_PreparePeriod(2)
                Dim pt_3 As CCHEX_SET_PERIOD_TIME_STRU_EXT_INF = AVCom_PreparePeriod(3)

                For i As Integer = 0 To 6

                    ' Uses the same day rule as the AV branch: a flag that is not True gets the
                    ' zone times, and the others get all zeros.
                    If Not tz_id.Substring(i, 1).ToBool Then

                        pt_1.day_week(i).StartHour = tz_1_from_h.Substring(0, 2)
                        pt_1.day_week(i).StartMin = tz_1_from_h.Substring(3, 2)
                        pt_1.day_week(i).EndHour = tz_1_to_h.Substring(0, 2)
                        pt_1.day_week(i).EndMin = tz_1_to_h.Substring(3, 2)

                        pt_2.day_week(i).StartHour = tz_2_from_h.Substring(0, 2)
                        pt_2.day_week(i).StartMin = tz_2_from_h.Substring(3, 2)
                        pt_2.day_week(i).EndHour = tz_2_to_h.Substring(0, 2)
                        pt_2.day_week(i).EndMin = tz_2_to_h.Substring(3, 2)

                        pt_3.day_week(i).StartHour = tz_3_from_h.Substring(0, 2)
                        pt_3.day_week(i).StartMin = tz_3_from_h.Substring(3, 2)
                        pt_3.day_week(i).EndHour = tz_3_to_h.Substring(0, 2)
                        pt_3.day_week(i).EndMin = tz_3_to_h.Substring(3, 2)
                    Else
                        pt_1.day_week(i).StartHour = 0
                        pt_1.day_week(i).StartMin = 0
                        pt_1.day_week(i).EndHour = 0
                        pt_1.day_week(i).EndMin = 0

                        pt_2.day_week(i).StartHour = 0
                        pt_2.day_week(i).StartMin = 0
                        pt_2.day_week(i).EndHour = 0
                        pt_2.day_week(i).EndMin = 0

                        pt_3.day_week(i).StartHour = 0
                        pt_3.day_week(i).StartMin = 0
                        pt_3.day_week(i).EndHour = 0
                        pt_3.day_week(i).EndMin = 0
                    End If
                Next

                ' Periods are sent in order and each must succeed before the next. A failure
                ' counts one error and skips the teams.
                If av.SetPeriodTime(pt_1) Then
                    If av.SetPeriodTime(pt_2) Then
                        If av.SetPeriodTime(pt_3) Then

                            For i As Integer = 2 To 8
                                ' TeamNumbe follows the loop counter. PeriodTimeNumber starts as
                                ' four zero bytes, so every slot not set below stays 0.
                                Dim info As New CCHEX_SET_TEAM_INFO_STRU_EXT_INF With {.TeamNumbe = i, .PeriodTimeNumber = New Byte(3) {}}

                                Select Case i
                                    Case 2 'tz 1-2-3
                                        info.PeriodTimeNumber(0) = 1
                                        info.PeriodTimeNumber(1) = 2
                                        info.PeriodTimeNumber(2) = 3
                                        info.PeriodTimeNumber(3) = 0
                                    Case 3
                                        info.PeriodTimeNumber(0) = 1
                                        info.PeriodTimeNumber(1) = 0
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0
                                    Case 4
                                        info.PeriodTimeNumber(0) = 2
                                        info.PeriodTimeNumber(1) = 0
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0
                                    Case 5
                                        info.PeriodTimeNumber(0) = 3
                                        info.PeriodTimeNumber(1) = 0
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0
                                    Case 6 ' tz 1 - 2
                                        info.PeriodTimeNumber(0) = 1
                                        info.PeriodTimeNumber(1) = 2
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0
                                    Case 7  'tz 1 - 3
                                        info.PeriodTimeNumber(0) = 1
                                        info.PeriodTimeNumber(1) = 3
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0

                                    Case 8 ' tz 2 - 3
                                        info.PeriodTimeNumber(0) = 2
                                        info.PeriodTimeNumber(1) = 3
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0
                                    Case 9 ' ?? Ma arriva a sto numero ?? 
                                        info.PeriodTimeNumber(0) = 2
                                        info.PeriodTimeNumber(1) = 3
                                        info.PeriodTimeNumber(2) = 0
                                        info.PeriodTimeNumber(3) = 0

                                End Select
                                ' The first rejected team stops the loop, leaving higher-numbered
                                ' teams unchanged.
                                If Not av.SetTeam(info) Then
                                    errori += 1
                                    Exit For
                                End If
                            Next
                        Else
                            errori += 1
                        End If
                    Else
                        errori += 1
                    End If
                Else
                    errori += 1
                End If
            End If
        End If

        ' errori includes the value passed in, so a caller can add up errors across several calls
        ' and devices.
        If errori = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Builds an empty period carrying the given serial number and a seven-entry day_week array.
    ''' term_setTZ then sets all four time fields of every entry, so the default values never reach
    ''' the terminal.
    ''' </summary>
    Private Function AVCom_PreparePeriod(id_period As Byte) As CCHEX_SET_PERIOD_TIME_STRU_EXT_INF
        ' Create a new instance of CCHEX_SET_PERIOD_TIME_STRU_EXT_INF
        Dim periodTime As New CCHEX_SET_PERIOD_TIME_STRU_EXT_INF() With {.SerialNumbe = id_period}

        ' Initialize the day_week array with 7 days (0 to 6)
        Dim dayCount As Integer = 7
        Dim dayWeeks(dayCount - 1) As CCHEX_GET_PERIOD_TIME_ONE_STRU_EXT_INF
        periodTime.day_week = dayWeeks
        Return periodTime
    End Function
    ''' <summary>
    ''' Chooses the delete call by the device family. A device type in none of the lists, a failure
    ''' code or any exception all give False. The exception text is shown only when DEBUG is set.
    ''' </summary>
    Private Function Term_DeleteUser(user As CTS_User, device As IA_Device) As Boolean
        Try
            Dim esito As Integer

            If devices_shared.devList_CV.Contains(device.devType) Then
                Dim cv As CV_Device = device
                Dim card As String = user.Card
                Dim pwd As String = user.Pwd

                ' The terminal key comes from the card when there is one, otherwise from the
                ' password. Either way it is brought to at least eight characters.
                Dim pwdf As String = card
                If pwdf.Length > 0 Then
                    ' Hex turns the card number into hexadecimal, and zeros are added on the left.
                    ' For example, card 12345 gives "3039", then "00003039". A result longer than
                    ' eight characters is kept as is, and a card Hex cannot convert throws into
                    ' the Catch.
                    pwdf = Hex(pwdf)
                    While pwdf.Length < 8
                        pwdf = "0" & pwdf
                    End While
                Else ' se non ce la pwd del device e la trasformo
                    ' Without a card, the password is padded with zeros on the right instead:
                    ' "1234" becomes "12340000".
                    pwdf = pwd
                    While pwdf.Length < 8
                        pwdf += "0"
                    End While
                End If

                ' Presetting -1 means only an explicit 0 reported through esito counts as a
                ' successful removal.
                esito = -1
                cv.CV.CVRemoveUserInfo(0, pwdf, esito)
                If esito = 0 Then
                    Return True
                End If

            ElseIf devices_shared.devList_AV.Contains(device.devType) Then
                Dim av As AVOld_Device = device

                esito = av.AV.CKT_DeletePersonInfo(0, user.idUser, 255)

                ' Both 1 and -1 returned by CKT_DeletePersonInfo are treated as success. Any other
                ' value falls through to False.
                If esito = 1 Or esito = -1 Then
                    Return True
                End If
            ElseIf devices_shared.devList_AVCom.Contains(device.devType) Then
                Dim av As AVCom_Device = device
                ' The device's own result is returned unchanged.
                Return av.DeleteSingleUser(user)
            End If

        Catch ex As Exception
            ' Outside DEBUG the exception is swallowed without a message and the function returns
            ' False.
            If DEBUG Then
                MessageBox.Show("Term_DeleteUser > " & ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Opens a fresh connection just for this call and passes it to the overload that takes one.
    ''' Using disposes the connection when that overload returns or throws.
    ''' </summary>
    Private Function Term_UploadUser(user As CTS_User, device As IA_Device) As Boolean
        Using x As SQLiteConnection = NewCN()
            Return Term_UploadUser(x, user, device)
        End Using
    End Function
End Class
