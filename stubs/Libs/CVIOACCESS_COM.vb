' Plain stand-in for the reader vendor's COM library CVIOACCESS_COM (the CV family of readers),
' which can't be had: no reader exists here. Written from the program's call sites; only the
' members the program calls. Each call works on the state file of the reader the CV_Device is
' connected to (see Devices.vb); no traffic leaves the machine. Every call ends with a ByRef
' result: 0 = success, 1 = reader not connected / offline / call refused.
Imports CModule.Devices

Namespace CVIOACCESS_COM

    Public Enum TCVRemoteIPPort
        root = 0
    End Enum

    ''' <summary>Up to five clocking records: the code read (card Hex8 or pin) and its time.</summary>
    Public Structure stEvent
        Public pCardID1, pCardID2, pCardID3, pCardID4, pCardID5 As String
        Public RecordTime1, RecordTime2, RecordTime3, RecordTime4, RecordTime5 As String
    End Structure

    ''' <summary>Function keys of the records (not modelled).</summary>
    Public Structure stFunctionKey
        Public Key As Integer
    End Structure

    Public Structure CTUSERINFO_VP
        Public WorkID As String
        Public CardID As String
        Public Password As String
        Public SegmentID As String
    End Structure

    Public Class TCVIOACCESS_COM
        Private ReadOnly dev As IA_Device

        Friend Sub New(d As IA_Device)
            dev = d
        End Sub

        Private Function Run(a As Action(Of ReaderState)) As Integer
            Return If(dev.Act(a), 0, 1)
        End Function

        ''' <summary>Takes in the feed and gives the number of queued records.</summary>
        Public Sub CVReadRecordIndexFor_V4XX(n As Integer, ByRef total As Integer, ByRef ret As Integer)
            Dim c = dev.Use(Function(s) s.Ingest(True), -1)
            total = Math.Max(c, 0)
            ret = If(c < 0, 1, 0)
        End Sub

        ''' <summary>Up to count (at most 5) records from the 1-based index start.</summary>
        Public Sub CVReadRecordFor_V4XX(n As Integer, start As Integer, count As Integer, ByRef ev As stEvent, ByRef key As stFunctionKey, ByRef ret As Integer)
            Dim recs = dev.Use(Function(s) s.records.ToList(), Nothing)
            If recs Is Nothing OrElse start < 1 OrElse start > recs.Count Then ret = 1 : Return
            Dim part = recs.Skip(start - 1).Take(Math.Min(count, 5)).ToList()
            Dim c(4) As String, t(4) As String
            For i = 0 To part.Count - 1
                c(i) = part(i).code : t(i) = part(i).time
            Next
            ev = New stEvent With {.pCardID1 = c(0), .pCardID2 = c(1), .pCardID3 = c(2), .pCardID4 = c(3), .pCardID5 = c(4),
                                   .RecordTime1 = t(0), .RecordTime2 = t(1), .RecordTime3 = t(2), .RecordTime4 = t(3), .RecordTime5 = t(4)}
            ret = 0
        End Sub

        Public Sub CVClearEventInfo(n As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.records.Clear())
        End Sub

        Public Sub CVClearUserInfo(n As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.users.Clear())
        End Sub

        Public Sub CVModeSwitchControl(n As Integer, mode As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.cfg("modeSwitch") = mode)
        End Sub

        Public Sub CVSetModeSwitchTime(n As Integer, idx As Integer, green As String, allDay As String, red As String, ByRef ret As Integer)
            If idx < 0 Or idx > 7 Then ret = 1 : Return
            ret = Run(Sub(s) s.cfg("modeSwitchTime" & idx) = New Newtonsoft.Json.Linq.JArray(green, allDay, red))
        End Sub

        Public Sub CVSetOutputPointDelay(n As Integer, point As Integer, a As Integer, b As Integer, c As Integer, d As Integer, e As Integer, f As Integer, g As Integer, h As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.cfg("outputDelay" & point) = New Newtonsoft.Json.Linq.JArray(a, b, c, d, e, f, g, h))
        End Sub

        Public Sub CVRecorderAlarmEvent(n As Integer, v As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.cfg("alarm") = v)
        End Sub

        Public Sub CVGetUserNumber(n As Integer, ByRef count As UShort, ByRef ret As Integer)
            Dim c = dev.Use(Function(s) s.users.Count, -1)
            count = CUShort(Math.Max(c, 0))
            ret = If(c < 0, 1, 0)
        End Sub

        Public Sub CVOpenDoor(n As Integer, ByRef ret As Integer)
            ret = Run(Sub(s)
                          s.Opened()
                          s.door.isOpen = True
                      End Sub)
        End Sub

        Public Sub CVCloseDoor(n As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.door.isOpen = False)
        End Sub

        ''' <summary>Where the reader reports to; kept, never contacted.</summary>
        Public Sub CVSetRemoteIPPort(which As TCVRemoteIPPort, ip As String, port As Integer, x As Integer, ByRef ret As Integer)
            ret = Run(Sub(s) s.cfg("remote") = ip & ":" & port)
        End Sub

        ''' <summary>Five "HHmmHHmm" bands of a group (1..8) on a day (0..7).</summary>
        Public Sub CVSetTimeSegment(n As Integer, bands As String, group As Integer, day As Integer, ByRef ret As Integer)
            If bands Is Nothing OrElse bands.Length <> 40 OrElse group < 1 OrElse group > 8 OrElse day < 0 OrElse day > 7 Then ret = 1 : Return
            ret = Run(Sub(s) s.tz($"segment{group}_{day}") = bands)
        End Sub

        ''' <summary>Removes the users with this CardID; absent ones count as removed.</summary>
        Public Sub CVRemoveUserInfo(n As Integer, cardId As String, ByRef ret As Integer)
            ret = Run(Sub(s)
                          For Each k In s.users.Where(Function(u) String.Equals(u.Value.card, cardId, StringComparison.OrdinalIgnoreCase)).Select(Function(u) u.Key).ToList()
                              s.users.Remove(k)
                          Next
                      End Sub)
        End Sub

        ''' <summary>Adds or replaces users by WorkID (the program sends one at a time).</summary>
        Public Sub CVMulti_UserRegistry(n As Integer, count As Integer, ByRef result As Byte, ByRef user As CTUSERINFO_VP, ByRef ret As Integer)
            Dim u = user
            If count <> 1 OrElse String.IsNullOrEmpty(u.WorkID) OrElse String.IsNullOrEmpty(u.CardID) Then ret = 1 : Return
            ret = Run(Sub(s) s.users(u.WorkID) = New UserRec With {.card = u.CardID, .pwd = u.Password, .group = CInt(u.SegmentID)})
            result = CByte(ret)
        End Sub
    End Class

End Namespace
