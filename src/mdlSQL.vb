Imports System.Data.SQLite
Imports System.Text.RegularExpressions

Module mdlSQL
    ''' <summary>
    ''' The connection comes back already open, and the caller must dispose it.
    ''' </summary>
    Public Function NewCN() As SQLiteConnection
        Dim resultCN As New SQLiteConnection(mdlComune.APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
        resultCN.Open()

        Return resultCN
    End Function
    ''' <summary>
    ''' Popola una datatable utilizzando una query passata come parametro.
    ''' </summary>
    ''' <param name="query">Query di selezione dei dati</param>
    ''' <param name="cn">Connessione</param>
    ''' <param name="args">Parametri di ricerca da passare alla query</param>
    Public Function FillFromDA(ByVal query As String, ByRef cn As SQLiteConnection, ParamArray Args() As Object) As DataTable
        Dim resultDT As New DataTable
        Dim sCMD As New SQLiteCommand(query, cn)

        If Not (Args Is Nothing) Then
            AssignSQLParameters(sCMD, Args)
        End If

        Dim sDA As New SQLiteDataAdapter(sCMD)
        ' Fill opens a closed connection and closes it again afterwards.
        sDA.Fill(resultDT)

        sDA.Dispose()
        sCMD.Dispose()

        Return resultDT
    End Function

    Public Function FillFromDA(ByVal query As String, ParamArray Args() As Object) As DataTable
        Dim resultDT As DataTable
        Using cn As New SQLiteConnection(mdlComune.APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
            cn.Open()
            resultDT = FillFromDA(query, cn, Args)
        End Using

        Return resultDT
    End Function

    ''' <summary>
    ''' Scrive una query che non restituisce dati.
    ''' </summary>
    ''' <param name="strQuery">Query scritta da eseguire</param>
    ''' <param name="Args">Parametri da aggiungere ai parametri della query (deve essere della stessa dimensione)</param>
    Friend Function ScriviQuery(ByVal strQuery As String, ParamArray Args() As Object) As Boolean
        ' The connection is opened by the overload and disposed here after the call returns.
        Using cn As New SQLiteConnection(mdlComune.APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
            Return ScriviQuery(strQuery, cn, Args)
        End Using
    End Function
    ''' <summary>
    ''' Scrive una query che non restituisce dati.
    ''' </summary>
    ''' <param name="strQuery">Query scritta da eseguire</param>
    ''' <param name="Args">Parametri da aggiungere ai parametri della query (deve essere della stessa dimensione)</param>
    ''' <remarks>Utile quando è già aperta una connessione al database e vogliamo evitare di riaprirne un'altra</remarks>
    Friend Function ScriviQuery(ByVal strQuery As String, ByRef cn As SQLiteConnection, ParamArray Args() As Object) As Boolean
        Try
            If (cn.State = ConnectionState.Closed) Then cn.Open()
            Using sCMD As New SQLiteCommand(strQuery, cn)
                If Not (Args Is Nothing) Then
                    AssignSQLParameters(sCMD, Args)
                End If
                sCMD.ExecuteNonQuery()
            End Using

            Return True
        Catch ex As Exception
            Console.WriteLine(String.Format("[EPLSVPKE] {0}{1}{2}Query: {3}", ex.Message, mdlComune.NL, mdlComune.NL, strQuery))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Scrive una query che non restituisce dati.
    ''' </summary>
    ''' <param name="strQuery">Query scritta da eseguire</param>
    ''' <param name="Args">Parametri da aggiungere ai parametri della query (deve essere della stessa dimensione)</param>
    ''' <remarks>Utile quando è già aperta una connessione al database e vogliamo evitare di riaprirne un'altra. Ritorna LastinsertID</remarks>
    Friend Function ScriviQueryReturnLastInsertId(ByVal strQuery As String, ByRef cn As SQLiteConnection, ParamArray Args() As Object) As Long
        Try
            If (cn.State = ConnectionState.Closed) Then cn.Open()
            Using sCMD As New SQLiteCommand(strQuery, cn)
                If Not (Args Is Nothing) Then
                    AssignSQLParameters(sCMD, Args)
                End If
                sCMD.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Console.WriteLine(String.Format("[LCJLU49X] [Ex]ScriviQueryReturnLastInsertId {0}{1}{2}Query: {3}", ex.Message, mdlComune.NL, mdlComune.NL, strQuery))
            ' A failed command gives 0, which every caller reads as "not inserted".
            Return 0
        End Try
        Return cn.LastInsertRowId
    End Function
    ''' <summary>
    ''' Accoda le query da eseguire in una transazione
    ''' </summary>
    ''' <param name="strQuery">Query scritta da eseguire</param>
    ''' <param name="sqlCmd">SQLiteCommand su cui accodare le query da eseguire</param>
    ''' <param name="Args">Parametri da aggiungere ai parametri della query (deve essere della stessa dimensione)</param>
    Friend Function QueueTrans(ByVal strQuery As String, ByRef sqlCmd As SQLiteCommand, ParamArray Args() As Object) As Boolean
        Try
            sqlCmd.CommandText = strQuery
            If Not (Args Is Nothing) Then
                AssignSQLParameters(sqlCmd, Args)
            End If

            sqlCmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Console.WriteLine(String.Format("[4CFLMY47] [Ex]QueueTrans: {0}", ex.Message))
            Return False
        End Try
    End Function


    Friend Function LeggiQueryScalar(ByVal strQuery As String, ParamArray Args() As Object) As Object
        Using cn As New SQLiteConnection(mdlComune.APP.Database.GetConnectionString(mdlClass.App_Database.dbmode.file))
            Return LeggiQueryScalar(strQuery, cn, Args)
        End Using
    End Function

    Friend Function LeggiQueryScalar(ByVal strQuery As String, ByRef cn As SQLiteConnection, ParamArray Args() As Object) As Object
        Try
            If (cn.State = ConnectionState.Closed) Then cn.Open()
            Using sCMD As New SQLiteCommand(strQuery, cn)
                If Not (Args Is Nothing) Then
                    AssignSQLParameters(sCMD, Args)
                End If

                ' This returns DBNull for a NULL value and Nothing when no row comes back. Errors
                ' also give Nothing.
                Return sCMD.ExecuteScalar()
            End Using
        Catch ex As Exception
            Console.WriteLine("[JSME110N] LeggiQueryScalar[" & strQuery & "]: " & ex.Message)
            Return Nothing
        End Try
    End Function

    Private Function FindSQLParameters(ByVal Text As String) As List(Of String)
        ' Only @name placeholders are found, including any @ inside a string literal in the SQL.
        Dim pParam As String = "\@\w+"
        Dim ParamRegExp As New Regex(pParam)

        Dim ParamMatch As Match = ParamRegExp.Match(Text)
        Dim ParamList As New List(Of String)

        While (ParamMatch.Success)
            ParamList.Add(ParamMatch.Value)
            ParamMatch = ParamMatch.NextMatch
        End While

        Return ParamList
    End Function

    Friend Sub AssignSQLParameters(ByRef SqlComm As SQLiteCommand, ParamArray Args() As Object)
        Dim ParamValues As New List(Of Object)
        ' Clearing is needed because QueueTrans reuses one command, and earlier values must not
        ' carry over.
        SqlComm.Parameters.Clear()
        For Each p In Args
            If (IsNothing(p)) Then
                ParamValues.Add(p)
            Else
                ' Arrays and generic collections are spread into separate values, but a Byte()
                ' stays a single value so it can bind as a blob.
                If Not p.GetType.Name = "Byte[]" And (p.GetType.IsArray Or p.GetType.IsGenericType) Then
                    ParamValues.AddRange(CType(p, System.Collections.IEnumerable).Cast(Of Object)())
                Else
                    ParamValues.Add(p)
                End If
            End If
        Next

        ' Names are the distinct @ placeholders in order of first appearance, and values bind to
        ' them by position. For "WHERE a=@a OR b=@a AND c=@c" with args (1, {2}), @a gets 1 and @c
        ' gets 2. More values than names throws ArgumentOutOfRangeException, and fewer values
        ' leave later names unbound.
        Dim ParamNames = FindSQLParameters(SqlComm.CommandText).Distinct.ToList()

        Dim ci As Integer = 0
        For Each v In ParamValues
            SqlComm.Parameters.AddWithValue(ParamNames(ci), v)
            ci += 1
        Next


    End Sub
End Module
