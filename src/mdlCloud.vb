' Builds the addresses of a remote web service and wraps commands as JSON requests sent through
' tscore.SecureReq. WebHost supplies the base host, and each endpoint property appends a fixed
' path to it. sr_generic_request holds a command name plus a parameter dictionary, serializes
' itself, hands the JSON to a SecureReq and exposes the response content. sr_activate_license
' fills such a request with the "activate_key" command and its parameters.
Imports Newtonsoft.Json
Imports ToolKit

Module mdlCloud

#Region "PROPERTIES"
    ReadOnly Property WebHost As String
        Get
            ' Only in debug mode can a non-blank host_service argument replace the default host,
            ' with surrounding whitespace trimmed.
            If APP.Debug AndAlso Not String.IsNullOrWhiteSpace(APP.GetArg("host_service", False)) Then Return APP.GetArg("host_service", False).Trim
            Return "https://service.example"
        End Get
    End Property

    ''' <summary>
    ''' Every endpoint below is built from WebHost, so overriding the host redirects all four.
    ''' </summary>
    ReadOnly Property ts_WebActivator As String
        Get
            If APP.Debug Then Return $"{WebHost}/services/ts_activator.php"
            Return $"{WebHost}/services/ts_activator.php"
        End Get
    End Property

    ReadOnly Property ts_WebServices As String
        Get
            If APP.Debug Then Return $"{WebHost}/services/ts_services.php"
            Return $"{WebHost}/services/ts_services.php"
        End Get
    End Property

    ReadOnly Property ts_WebAds As String
        Get
            If APP.Debug Then Return $"{WebHost}/services/ts_ads.php"
            Return $"{WebHost}/services/ts_ads.php"
        End Get
    End Property

    ReadOnly Property URL_ProxyTest As String
        Get
            If APP.Debug Then Return $"{WebHost}/services/testproxy.php"
            Return $"{WebHost}/services/testproxy.php"
        End Get
    End Property
#End Region

    Public Class sr_generic_request

        Public cmd As String
        ''' <summary>
        ''' The constructor swaps a Nothing argument for an empty dictionary, so callers can index
        ''' it straight away.
        ''' </summary>
        Public params As Dictionary(Of String, Object)

        <JsonIgnore>
        Public [async] As Boolean = False

        ''' <summary>
        ''' Set by either go overload; the JsonIgnore members stay out of the payload, leaving only
        ''' cmd and params.
        ''' </summary>
        <JsonIgnore>
        Friend req As tscore.SecureReq = Nothing

        <JsonIgnore>
        Public ReadOnly Property result As String
            Get
                ' Stays Nothing until go has run; afterwards it reads the content of the last
                ' SecureReq used.
                If req Is Nothing Then Return Nothing
                Return req.content
            End Get
        End Property

        Public Sub New(_cmd As String, Optional _params As Dictionary(Of String, Object) = Nothing)
            If _params Is Nothing Then _params = New Dictionary(Of String, Object)
            cmd = _cmd
            params = _params
        End Sub

        ''' <summary>
        ''' Each call creates a new SecureReq, replacing any earlier one, and passes this object's
        ''' JSON to Receive.
        ''' </summary>
        Public Overridable Function go(URL_ As String, Optional proxy_ As System.Net.WebProxy = Nothing) As String
            req = New tscore.SecureReq(URL_, proxy_, Nothing, Nothing)
            req.Receive(ToolKit.common.ToJson(Me, Nothing), False)
            Return result
        End Function

        ''' <summary>
        ''' Keeps the caller's SecureReq so that result reads its content afterwards.
        ''' </summary>
        Public Overridable Function go(req As tscore.SecureReq) As String
            Me.req = req
            Me.req.Receive(ToolKit.common.ToJson(Me, Nothing), False)
            Return result
        End Function
    End Class

    Public Class sr_activate_license

        Public Shared Function create_req(key_code As String, TokenMD5 As String, email As String, Optional account_id As Int32 = 0, Optional pin_id As Integer = 0, Optional app_cod As String = "") As sr_generic_request
            ' An empty app_cod falls back to APP.cod.
            If app_cod = "" Then app_cod = APP.cod

            Dim _req = New sr_generic_request("activate_key")
            _req.params("acc_id") = account_id
            _req.params("app_cod") = app_cod
            _req.params("key_code") = key_code
            ' The key type is always PRO and act_type is always 1, whatever the caller passes.
            _req.params("key_type") = key_type.PRO.ToInt
            _req.params("pc_name") = My.Computer.Name
            _req.params("token") = TokenMD5
            _req.params("email") = email

            _req.params("act_type") = 1
            _req.params("pin_id") = pin_id

            Return _req
        End Function

    End Class


End Module
