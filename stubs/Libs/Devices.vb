' Plain stand-in for the maker's reader library CModule.Devices (with CKT_AV and AVCom), which
' can't be had: no reader exists here. Written from the program's call sites;
' only the members the program calls. No traffic leaves the machine and no socket is opened: each
' reader is a state file reader_<name>.json in %VELRIDEX_DEVICES% (default <temp>/velridex-devices/),
' found by its identity (LAN: net.ip + net.port, RS232: com, USB: "usb": true); clocking records
' are fed by appending lines to reader_<name>.feed (format: StandIn.Feed).
'
' Family choice (the program's code does not say which Lettori.Tipo belongs to which family):
'   CV    (CVIOACCESS_COM)   = 10 M3/BR40C (+ iAcRevo)
'   AV    (CKT_* interop)    = 6 i955-V2, 7 M6, 9 M6-PRO, 12 M4-PRO (+ iDR6, KTC_650A)
'   AVCom (AVCom_Device)     = 15 M4-XP, 16 M6-XP
'   biometric (isBiometric)  = 6, 7, 9, 16
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace CModule.Devices

    Public Enum ts_devices
        undefined = 0
        i955_v2 = 6
        M6 = 7
        M6_PRO = 9
        M3 = 10
        BR40C = 10
        M4_PRO = 12
        M4_XP = 15
        M6_XP = 16
        ' Models the program names but the database never lists.
        TS_F12 = 100
        KTC_650A = 101
        iDR6 = 102
        iAcRevo = 103
        Nebula_4 = 104
        Nebula_4_Mini = 105
        JOY_4 = 106
    End Enum

    Public Enum ts_connection_mode
        undefined = 0
        TCPIP = 1
        tcp_ip = 1
        net_1 = 1
        USB = 2
        usb_1 = 2
        RS232 = 3
        serial_1 = 3
        local = 4
        DA_server = 5
    End Enum

    Public Enum ts_connection_protocol
        undefined = 0
        tcp = 1
        udp = 2
    End Enum

    Public Enum DeviceStatusReport
        Disconnected = 0
    End Enum

    Public Module devices_shared
        Public ReadOnly devList_CV As New List(Of ts_devices) From {ts_devices.M3, ts_devices.iAcRevo}
        Public ReadOnly devList_AV As New List(Of ts_devices) From {ts_devices.i955_v2, ts_devices.M6, ts_devices.M6_PRO, ts_devices.M4_PRO, ts_devices.iDR6, ts_devices.KTC_650A}
        Public ReadOnly devList_AVCom As New List(Of ts_devices) From {ts_devices.M4_XP, ts_devices.M6_XP}
        Public ReadOnly devList_ZK As New List(Of ts_devices)
        Public ReadOnly devices_names As New Dictionary(Of ts_devices, String)
        Public ReadOnly devices_default_ports As New Dictionary(Of ts_devices, Integer)
        Public ReadOnly devices_default_com_mode As New Dictionary(Of ts_devices, ts_connection_mode)
        Public ReadOnly devices_default_protocol As New Dictionary(Of ts_devices, ts_connection_protocol)

        ''' <summary>No sockets here: makes sure the devices folder exists.</summary>
        Public Sub init_devices_sockets(a As Boolean, b As Boolean, c As Boolean)
            Directory.CreateDirectory(StandIn.Folder)
        End Sub
    End Module

    ''' <summary>The reader files and the feed of clocking records.</summary>
    Public NotInheritable Class StandIn
        Friend Shared ReadOnly Gate As New Object

        Public Shared ReadOnly Property Folder As String
            Get
                Dim f = Environment.GetEnvironmentVariable("VELRIDEX_DEVICES")
                If String.IsNullOrEmpty(f) Then f = Path.Combine(Path.GetTempPath(), "velridex-devices")
                Directory.CreateDirectory(f)
                Return f
            End Get
        End Property

        ''' <summary>The reader file answering at this connection, or Nothing.</summary>
        Friend Shared Function Find(mode As ts_connection_mode, addr As String, port As Integer) As String
            SyncLock Gate
                For Each f In Directory.GetFiles(Folder, "reader_*.json").OrderBy(Function(x) x)
                    Dim s = ReaderState.Read(f)
                    If s Is Nothing Then Continue For
                    Select Case mode
                        Case ts_connection_mode.tcp_ip
                            If s.net.ip = Trim(addr) AndAlso s.net.port = port Then Return f
                        Case ts_connection_mode.usb_1
                            If s.usb Then Return f
                        Case ts_connection_mode.serial_1
                            If s.com IsNot Nothing AndAlso String.Equals(s.com.Replace(" ", ""), (addr & "").Replace(" ", ""), StringComparison.OrdinalIgnoreCase) Then Return f
                    End Select
                Next
            End SyncLock
            Return Nothing
        End Function

        ''' <summary>
        ''' Appends one clocking line to reader_&lt;name&gt;.feed, as a person would:
        ''' [yyyy-MM-dd HH:mm:ss;]card=&lt;decimal&gt;|pin=&lt;digits&gt;|user=&lt;id&gt;[;wc=&lt;n&gt;]
        ''' </summary>
        Public Shared Sub Feed(name As String, line As String)
            File.AppendAllText(Path.Combine(Folder, "reader_" & name & ".feed"), line & vbLf)
        End Sub
    End Class

    Friend Class NetState
        Public ip As String = "0.0.0.0"
        Public port As Integer = 5010
        Public mask As String = "0.0.0.0"
        Public gw As String = "0.0.0.0"
        Public server As String = "0.0.0.0"
        Public mac As String = "00-00-00-00-00-00"
        Public mode As Integer
    End Class

    Friend Class UserRec
        Public name As String
        Public card As String
        Public pwd As String
        Public group As Integer
        Public other As Integer
    End Class

    Friend Class RecordRec
        Public time As String
        Public user As Integer
        Public code As String
        Public wc As Integer
    End Class

    Friend Class DoorRec
        Public opens As Integer
        Public last As String
        Public isOpen As Boolean
    End Class

    ''' <summary>Everything one reader holds, as kept in its file.</summary>
    Friend Class ReaderState
        Public online As Boolean = True
        Public serial As Integer
        Public clockOffsetSec As Integer
        Public net As New NetState
        Public com As String
        Public usb As Boolean
        Public users As New SortedDictionary(Of String, UserRec)
        ''' <summary>Fingerprint templates, "&lt;user&gt;_&lt;finger 0|1&gt;" → base64.</summary>
        Public fp As New SortedDictionary(Of String, String)
        Public records As New List(Of RecordRec)
        Public tz As New SortedDictionary(Of String, JToken)
        Public cfg As New SortedDictionary(Of String, JToken)
        Public door As New DoorRec
        <JsonIgnore> Friend path As String

        Private Shared ReadOnly Js As New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore, .Formatting = Formatting.Indented}

        Friend Shared Function Read(f As String) As ReaderState
            If f Is Nothing OrElse Not File.Exists(f) Then Return Nothing
            Try
                Dim s = JsonConvert.DeserializeObject(Of ReaderState)(File.ReadAllText(f))
                If s IsNot Nothing Then s.path = f
                Return s
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Friend Function ToJson() As String
            Return JsonConvert.SerializeObject(Me, Js)
        End Function

        ''' <summary>Written to a side file first, then swapped in.</summary>
        Friend Sub Write()
            Dim tmp = path & ".tmp"
            File.WriteAllText(tmp, ToJson())
            If File.Exists(path) Then File.Replace(tmp, path, Nothing) Else File.Move(tmp, path)
        End Sub

        Friend Const StampFormat = "yyyy-MM-dd HH:mm:ss"

        Friend Shared Function Stamp(d As Date) As String
            Return d.ToString(StampFormat, Globalization.CultureInfo.InvariantCulture)
        End Function

        Friend Function Clock() As Date
            Return Now.AddSeconds(clockOffsetSec)
        End Function

        Friend Sub SetClock(d As Date)
            clockOffsetSec = CInt(Math.Ceiling((d - Now).TotalSeconds)) ' the reader then shows d to the second
        End Sub

        Friend Function GetCfg(Of T)(key As String, dflt As T) As T
            Return If(cfg.ContainsKey(key), cfg(key).ToObject(Of T)(), dflt)
        End Function

        Friend Sub RemoveUser(id As String)
            users.Remove(id)
            fp.Remove(id & "_0") : fp.Remove(id & "_1")
        End Sub

        Friend Sub Opened()
            door.opens += 1
            door.last = Stamp(Clock())
        End Sub

        ''' <summary>
        ''' Moves the lines of the feed file into the record queue, resolving each credential
        ''' against the reader's own users as the reader would. CV records carry the code the
        ''' reader read (Hex8 of a card, a pin padded to 8); the other families carry the person
        ''' id, and an unknown credential goes to reader_&lt;name&gt;.rejected. Returns the queue length.
        ''' </summary>
        Friend Function Ingest(cv As Boolean) As Integer
            Dim feed = IO.Path.ChangeExtension(path, ".feed"), work = feed & ".work"
            If File.Exists(feed) AndAlso Not File.Exists(work) Then File.Move(feed, work)
            If File.Exists(work) Then
                For Each ln In File.ReadAllLines(work)
                    If ln.Trim = "" Then Continue For
                    Try
                        Dim r As New RecordRec With {.time = Stamp(Clock())}
                        Dim key = "", v = ""
                        For Each part In ln.Split(";"c).Select(Function(x) x.Trim).Where(Function(x) x <> "")
                            Dim kv = part.Split("="c)
                            If kv.Length = 1 Then
                                r.time = Stamp(Date.ParseExact(part, StampFormat, Globalization.CultureInfo.InvariantCulture))
                            ElseIf kv(0).Trim.ToLower = "wc" Then
                                r.wc = CInt(kv(1))
                            Else
                                key = kv(0).Trim.ToLower : v = kv(1).Trim
                            End If
                        Next
                        Dim hit As String = Nothing
                        Select Case key
                            Case "card"
                                If cv Then r.code = Hex(CLng(v)).PadLeft(8, "0"c)
                                hit = users.FirstOrDefault(Function(u) (u.Value.card & "").TrimStart("0"c) = v.TrimStart("0"c) AndAlso v <> "").Key
                            Case "pin"
                                If cv Then r.code = v.PadRight(8, "0"c)
                                hit = users.FirstOrDefault(Function(u) u.Value.pwd = v AndAlso v <> "").Key
                            Case "user"
                                hit = If(cv, v.PadLeft(6, "0"c), CInt(v).ToString)
                                If cv Then r.code = If(users.ContainsKey(hit), users(hit).card, Nothing) Else r.user = CInt(hit)
                            Case Else
                                Throw New FormatException("no card=, pin= or user=")
                        End Select
                        If cv Then
                            If r.code Is Nothing Then Throw New FormatException("unknown user")
                        ElseIf key <> "user" Then
                            If hit Is Nothing Then Throw New FormatException("unknown " & key)
                            r.user = CInt(hit)
                        End If
                        records.Add(r)
                    Catch ex As Exception
                        File.AppendAllText(IO.Path.ChangeExtension(path, ".rejected"), ln & vbTab & ex.Message & vbLf)
                    End Try
                Next
                File.Delete(work)
            End If
            Return records.Count
        End Function
    End Class

    ''' <summary>A reader as the program sees it; the state lives in the reader's file.</summary>
    Public MustInherit Class IA_Device
        Public Property devName As String
        Public Property idDevice As Integer
        Public Property connType As ts_connection_mode
        Public Property Port As Integer
        Public Property addr As String
        Public Property devType As ts_devices
        ''' <summary>The reader file this object is connected to (Nothing when not connected).</summary>
        Friend bound As String

        Public ReadOnly Property isBiometric As Boolean
            Get
                Return {ts_devices.i955_v2, ts_devices.M6, ts_devices.M6_PRO, ts_devices.M6_XP}.Contains(devType)
            End Get
        End Property

        Public ReadOnly Property Serial As Integer
            Get
                Return Use(Function(s) s.serial, 0)
            End Get
        End Property

        Public ReadOnly Property devicename_for_log As String
            Get
                Return $"{devName} [{addr}:{Port}]"
            End Get
        End Property

        ''' <summary>Finds the reader at connType/addr/Port; ping and latency are not modelled.</summary>
        Public Function Connect(Optional ForceSyncClock As Boolean = True, Optional ping_device As Boolean = True, Optional max_latency As Integer = 750) As Boolean
            If Not Bind(StandIn.Find(connType, addr, Port)) Then Return False
            Return Not ForceSyncClock OrElse Act(Sub(s) s.SetClock(Now))
        End Function

        Public Sub Disconnect(Optional report As DeviceStatusReport = DeviceStatusReport.Disconnected)
            bound = Nothing
        End Sub

        Public Function OpenDoor() As Boolean
            Return Act(Sub(s) s.Opened())
        End Function

        Friend Function Bind(f As String) As Boolean
            bound = f
            Return Act(Nothing)
        End Function

        ''' <summary>
        ''' Runs f on the connected reader's state and saves what it changed; fail when not
        ''' connected, offline ("online": false) or when f throws.
        ''' </summary>
        Friend Function Use(Of T)(f As Func(Of ReaderState, T), fail As T) As T
            SyncLock StandIn.Gate
                Dim s = ReaderState.Read(bound)
                If s Is Nothing OrElse Not s.online Then Return fail
                Dim before = s.ToJson()
                Try
                    Dim r = f(s)
                    If s.ToJson() <> before Then s.Write()
                    Return r
                Catch ex As Exception
                    Return fail
                End Try
            End SyncLock
        End Function

        Friend Function Act(a As Action(Of ReaderState)) As Boolean
            Return Use(Function(s)
                           If a IsNot Nothing Then a(s)
                           Return True
                       End Function, False)
        End Function
    End Class

    Public Class CV_Device
        Inherits IA_Device
        Public ReadOnly Property CV As CVIOACCESS_COM.TCVIOACCESS_COM
        Public Sub New()
            CV = New CVIOACCESS_COM.TCVIOACCESS_COM(Me)
        End Sub
    End Class

    Public Class AVOld_Device
        Inherits IA_Device
        Public ReadOnly Property AV As IAVInterop
        Public Sub New()
            AV = New IAVInterop(Me)
        End Sub
    End Class

    Public Class AVCom_Device
        Inherits IA_Device

        Public Function GetRecords(filter As String, keep As Boolean) As List(Of tscore.TS_Record)
            Return Use(Function(s)
                           s.Ingest(False)
                           Return s.records.Select(Function(r) New tscore.TS_Record(r.user, idDevice, Date.ParseExact(r.time, ReaderState.StampFormat, Globalization.CultureInfo.InvariantCulture), r.wc)).ToList()
                       End Function, New List(Of tscore.TS_Record))
        End Function

        Public Function DelRecords() As Boolean
            Return Act(Sub(s) s.records.Clear())
        End Function

        Public Function DelUsers() As Boolean
            Return Act(Sub(s)
                           s.users.Clear()
                           s.fp.Clear()
                       End Sub)
        End Function

        Public Function SyncClock() As Boolean
            Return Act(Sub(s) s.SetClock(Now))
        End Function

        Public Function GetBasicCFG() As AVCom.CCHEX_SET_BASIC_CFG_INFO_STRU
            Return Use(Function(s) s.GetCfg("basic", New AVCom.CCHEX_SET_BASIC_CFG_INFO_STRU With {.password = 1234, .volume = 3, .delay_for_sleep = 5}), Nothing)
        End Function

        Public Function prepare_basicCFG(x As AVCom.CCHEX_SET_BASIC_CFG_INFO_STRU) As AVCom.CCHEX_SET_BASIC_CFG_INFO_STRU
            Return x
        End Function

        Public Function SetBasicCFG(x As AVCom.CCHEX_SET_BASIC_CFG_INFO_STRU) As Boolean
            Return Act(Sub(s) s.cfg("basic") = JToken.FromObject(x))
        End Function

        Public Function GetBasicCFG2() As AVCom.CCHEX_GET_BASIC_CFG_INFO2_STRU_EXT_INF
            Return Use(Function(s) s.GetCfg("basic2", New AVCom.CCHEX_GET_BASIC_CFG_INFO2_STRU_EXT_INF With {.wiegand_range = 26, .record_over_alarm = 100, .lock_delay = 5, .compare_level = 2}), Nothing)
        End Function

        Public Function SetBasicCFG2(x As AVCom.CCHEX_GET_BASIC_CFG_INFO2_STRU_EXT_INF) As Boolean
            Return Act(Sub(s) s.cfg("basic2") = JToken.FromObject(x))
        End Function

        Public Function SetPeriodTime(p As AVCom.CCHEX_SET_PERIOD_TIME_STRU_EXT_INF) As Boolean
            If p.SerialNumbe = 0 OrElse p.day_week Is Nothing OrElse p.day_week.Length <> 7 Then Return False
            Return Act(Sub(s) s.tz("period" & p.SerialNumbe) = JToken.FromObject(p.day_week))
        End Function

        Public Function GetPeriodTime(n As Integer) As AVCom.CCHEX_SET_PERIOD_TIME_STRU_EXT_INF
            Return Use(Function(s) New AVCom.CCHEX_SET_PERIOD_TIME_STRU_EXT_INF With {.SerialNumbe = n,
                           .day_week = s.tz("period" & n).ToObject(Of AVCom.CCHEX_GET_PERIOD_TIME_ONE_STRU_EXT_INF())()}, Nothing)
        End Function

        Public Function SetTeam(t As AVCom.CCHEX_SET_TEAM_INFO_STRU_EXT_INF) As Boolean
            If t.TeamNumbe = 0 OrElse t.PeriodTimeNumber Is Nothing Then Return False
            Return Act(Sub(s) s.tz("team" & t.TeamNumbe) = JToken.FromObject(t.PeriodTimeNumber.Select(Function(b) CInt(b))))
        End Function

        Public Function SetUser(u As CModule.CTS_User) As Boolean
            Return Act(Sub(s) s.users(CStr(u.idUser)) = New UserRec With {.card = u.Card, .pwd = u.Pwd, .group = u.tzGroup})
        End Function

        Public Function DeleteSingleUser(u As CModule.CTS_User) As Boolean
            Return Act(Sub(s) s.RemoveUser(CStr(u.idUser)))
        End Function

        ''' <summary>Stores the template decoded from the program's digit string (slot bioIndex 1|2).</summary>
        Public Function SetBiometricData(bio As tscore.bioInfo) As Boolean
            Dim d = bio.sData1 & ""
            If bio.nData1 <= 0 OrElse d.Length <> bio.nData1 * 3 OrElse (bio.bioIndex <> 1 And bio.bioIndex <> 2) Then Return False
            Dim b(bio.nData1 - 1) As Byte
            For i = 0 To b.Length - 1
                b(i) = CByte(999 - CInt(d.Substring(i * 3, 3)))
            Next
            Return Act(Sub(s) s.fp(bio.idUser & "_" & (bio.bioIndex - 1)) = Convert.ToBase64String(b))
        End Function
    End Class

    ''' <summary>The AV readers' CKT_* calls, bound to the device they came from. 1 = success.</summary>
    Public Class IAVInterop
        Friend ReadOnly dev As IA_Device

        Friend Sub New(d As IA_Device)
            dev = d
        End Sub

        Private Function R(ok As Boolean) As Integer
            Return If(ok, 1, 0)
        End Function

        Private Function Cfg(key As String, v As Integer) As Integer
            Return R(dev.Act(Sub(s) s.cfg(key) = v))
        End Function

        Public Function CKT_RegisterNetWithPort(n As Integer, port As Integer, ip As String) As Integer
            Return R(dev.Bind(StandIn.Find(ts_connection_mode.tcp_ip, ip, port)))
        End Function

        Public Function CKT_RegisterUSB(n As Integer, x As Integer) As Integer
            Return R(dev.Bind(StandIn.Find(ts_connection_mode.usb_1, "", 0)))
        End Function

        Public Sub CKT_Disconnect()
            dev.Disconnect()
        End Sub

        Public Function CKT_DeleteAllPersonInfo(n As Integer) As Integer
            Return R(dev.Act(Sub(s) s.users.Clear()))
        End Function

        ''' <summary>Factory reset: everything but the network settings, serial and clock.</summary>
        Public Function CKT_ResetDevice(n As Integer) As Integer
            Return R(dev.Act(Sub(s)
                                 s.users.Clear() : s.fp.Clear() : s.records.Clear()
                                 s.tz.Clear() : s.cfg.Clear() : s.door = New DoorRec
                             End Sub))
        End Function

        Public Function CKT_ClearClockingRecord(n As Integer, a As Integer, b As Integer) As Integer
            Return R(dev.Act(Sub(s) s.records.Clear()))
        End Function

        Public Function CKT_SetWG(n As Integer, v As Integer) As Integer
            Return Cfg("wg", v)
        End Function

        Public Function CKT_SetSleepTime(n As Integer, v As Integer) As Integer
            Return Cfg("sleep", v)
        End Function

        Public Function CKT_SetComparePrecision(n As Integer, v As Integer) As Integer
            Return Cfg("precision", v)
        End Function

        Public Function CKT_SetDoor(n As Integer, v As Integer) As Integer
            Return Cfg("door", v)
        End Function

        Public Function CKT_SetRingAllow(n As Integer, v As Integer) As Integer
            Return Cfg("ring", v)
        End Function

        Public Function CKT_SetDeviceDate(n As Integer, y As Integer, m As Integer, d As Integer) As Integer
            Return R(dev.Act(Sub(s) s.SetClock(New Date(y, m, d) + s.Clock().TimeOfDay)))
        End Function

        Public Function CKT_SetDeviceTime(n As Integer, h As Integer, m As Integer, sec As Integer) As Integer
            Return R(dev.Act(Sub(s) s.SetClock(s.Clock().Date + New TimeSpan(h, m, sec))))
        End Function

        Public Function CKT_ModifyPersonInfo(n As Integer, p As CKT_AV.PERSONINFO) As Integer
            Dim u As New UserRec With {.name = Txt(p.Name), .pwd = Txt(p.Password), .group = p.Group, .other = p.Other,
                                       .card = If(p.CardNo = UInteger.MaxValue, "", p.CardNo.ToString)}
            Return R(dev.Act(Sub(s) s.users(CStr(p.PersonID)) = u))
        End Function

        ''' <summary>1 when removed, -1 when the person was not there.</summary>
        Public Function CKT_DeletePersonInfo(n As Integer, id As Integer, backup As Integer) As Integer
            Return dev.Use(Function(s)
                               Dim had = s.users.ContainsKey(CStr(id))
                               s.RemoveUser(CStr(id))
                               Return If(had, 1, -1)
                           End Function, 0)
        End Function

        Public Function CKT_PutFPTemplate(n As Integer, id As Integer, finger As Integer, data As Byte(), length As Integer) As Integer
            If data Is Nothing OrElse length <= 0 OrElse length > data.Length OrElse (finger <> 0 And finger <> 1) Then Return 0
            Return dev.Use(Function(s)
                               If Not s.users.ContainsKey(CStr(id)) Then Return 0
                               s.fp(id & "_" & finger) = Convert.ToBase64String(data, 0, length)
                               Return 1
                           End Function, 0)
        End Function

        Public Function CKT_SetTimeSection(n As Integer, section As Integer, t As CKT_AV.TIMESECT()) As Integer
            If t Is Nothing OrElse t.Length <> 7 Then Return 0
            Return R(dev.Act(Sub(s) s.tz("section" & section) = JToken.FromObject(t)))
        End Function

        Public Function CKT_SetGroup(n As Integer, group As Integer, sections As Integer()) As Integer
            Return R(dev.Act(Sub(s) s.tz("group" & group) = JToken.FromObject(sections)))
        End Function

        Public Function CKT_GetDeviceNetInfo(n As Integer, ByRef ni As CKT_AV.NETINFO) As Integer
            Dim net = dev.Use(Function(s) s.net, Nothing)
            If net Is Nothing Then Return 0
            ni.IP = Ip(net.ip) : ni.Mask = Ip(net.mask) : ni.Gateway = Ip(net.gw) : ni.ServerIP = Ip(net.server)
            ni.MAC = net.mac.Split("-"c, ":"c).Select(Function(x) Convert.ToByte(x, 16)).ToArray()
            Return 1
        End Function

        Public Function CKT_SetDeviceIPAddr(n As Integer, ip As Byte()) As Integer
            Return R(dev.Act(Sub(s) s.net.ip = Txt4(ip)))
        End Function

        Public Function CKT_SetDeviceMask(n As Integer, ip As Byte()) As Integer
            Return R(dev.Act(Sub(s) s.net.mask = Txt4(ip)))
        End Function

        Public Function CKT_SetDeviceGateway(n As Integer, ip As Byte()) As Integer
            Return R(dev.Act(Sub(s) s.net.gw = Txt4(ip)))
        End Function

        Public Function CKT_SetDeviceServerIPAddr(n As Integer, ip As Byte()) As Integer
            Return R(dev.Act(Sub(s) s.net.server = Txt4(ip)))
        End Function

        Public Function CKT_SetDevicePort(n As Integer, port As Short) As Integer
            If port <= 0 Then Return 0
            Return R(dev.Act(Sub(s) s.net.port = port))
        End Function

        ''' <summary>Only asks whether the reader answers; the mode itself is set by CKT_SetDeviceMode.</summary>
        Public Function CKT_ChangeConnectionMode(n As Integer) As Integer
            Return R(dev.Act(Nothing))
        End Function

        ''' <summary>0 = server, 1 = client.</summary>
        Public Function CKT_SetDeviceMode(n As Integer, mode As Integer) As Integer
            If mode <> 0 And mode <> 1 Then Return 0
            Return R(dev.Act(Sub(s) s.net.mode = mode))
        End Function

        Private Shared Function Txt(b As Byte()) As String
            Return If(b Is Nothing, "", Encoding.Default.GetString(b).TrimEnd(ChrW(0)))
        End Function

        Private Shared Function Txt4(b As Byte()) As String
            If b Is Nothing OrElse b.Length <> 4 Then Throw New ArgumentException("4 bytes")
            Return String.Join(".", b)
        End Function

        Private Shared Function Ip(s As String) As Byte()
            Return s.Split("."c).Select(Function(x) CByte(x)).ToArray()
        End Function
    End Class

    Public Class BGW_controller
        Public ReadOnly worker As ComponentModel.BackgroundWorker
        Public Sub New(w As ComponentModel.BackgroundWorker)
            worker = w
        End Sub
    End Class

    Public Class AV_CommonMethods

        ''' <summary>Reads template finger 0|1 of a person back from the reader (nFP = templates the person has).</summary>
        Public Shared Function GetBiometricData(AV As IAVInterop, PersonID As Integer, finger As Integer, ByRef nFP As Integer, ByRef length As Integer, ByRef fp As Byte(), serial As Integer) As Boolean
            Dim mine = AV.dev.Use(Function(s) s.fp.Where(Function(kv) kv.Key.StartsWith(PersonID & "_")).ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value), Nothing)
            If mine Is Nothing OrElse Not mine.ContainsKey(PersonID & "_" & finger) Then Return False
            fp = Convert.FromBase64String(mine(PersonID & "_" & finger))
            length = fp.Length
            nFP = mine.Count
            Return True
        End Function

        ''' <summary>
        ''' The program's digit string of a template (inverse of its decoder): each byte as three
        ''' digits, each digit d written as 9-d; nData1 = byte count.
        ''' </summary>
        Public Shared Sub AV_FP_to_TS_FP(fp As Byte(), bio As tscore.bioInfo)
            Dim sb As New StringBuilder
            For Each b In If(fp, New Byte() {})
                sb.Append((999 - b).ToString("000"))
            Next
            bio.sData1 = sb.ToString
            bio.nData1 = If(fp Is Nothing, 0, fp.Length)
        End Sub

        ''' <summary>Fills recs with the reader's queue of clocking records (ret = count); the queue stays until cleared.</summary>
        Public Shared Function DownloadRecords(bwc As BGW_controller, idTerm As Integer, AV As IAVInterop, recs As List(Of CKT_AV.CLOCKINGRECORD), ByRef ret As Integer, serial As Integer, x As Boolean) As Boolean
            Dim got = AV.dev.Use(Function(s)
                                     s.Ingest(False)
                                     Return s.records.ToList()
                                 End Function, Nothing)
            If got Is Nothing Then Return False
            For Each r In got
                recs.Add(New CKT_AV.CLOCKINGRECORD With {.PersonID = r.user, .WorkType = r.wc, .Time = Encoding.ASCII.GetBytes(r.time)})
            Next
            ret = got.Count
            Return True
        End Function
    End Class

End Namespace

Namespace CModule.Devices.CKT_AV

    Public Structure PERSONINFO
        Public PersonID As Integer
        Public Name As Byte()
        Public Password As Byte()
        Public CardNo As UInteger
        Public Group As Integer
        Public Other As Integer
    End Structure

    Public Structure CLOCKINGRECORD
        Public PersonID As Integer
        Public Stat As Integer
        Public WorkType As Integer
        Public Time As Byte()
    End Structure

    Public Structure TIMESECT
        Public bHour As Byte
        Public bMinute As Byte
        Public eHour As Byte
        Public eMinute As Byte
    End Structure

    Public Structure NETINFO
        Public IP As Byte()
        Public Mask As Byte()
        Public Gateway As Byte()
        Public ServerIP As Byte()
        Public MAC As Byte()
    End Structure

End Namespace

Namespace CModule.Devices.AVCom

    Public Structure CCHEX_SET_BASIC_CFG_INFO_STRU
        Public password As Integer
        Public volume As Integer
        Public delay_for_sleep As Integer
    End Structure

    Public Structure CCHEX_GET_BASIC_CFG_INFO2_STRU_EXT_INF
        Public wiegand_range As Integer
        Public record_over_alarm As Integer
        Public wiegand_type As Integer
        Public bell_lock As Integer
        Public lock_delay As Integer
        Public auto_update As Integer
        Public compare_level As Integer
    End Structure

    Public Structure CCHEX_GET_PERIOD_TIME_ONE_STRU_EXT_INF
        Public StartHour As Byte
        Public StartMin As Byte
        Public EndHour As Byte
        Public EndMin As Byte
    End Structure

    Public Structure CCHEX_SET_PERIOD_TIME_STRU_EXT_INF
        Public SerialNumbe As Byte
        Public day_week As CCHEX_GET_PERIOD_TIME_ONE_STRU_EXT_INF()
    End Structure

    Public Structure CCHEX_SET_TEAM_INFO_STRU_EXT_INF
        Public TeamNumbe As Byte
        Public PeriodTimeNumber As Byte()
    End Structure

End Namespace
