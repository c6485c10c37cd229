' Stand-in for the maker's library ToolKit, which can't be had. Written from the program's call
' sites; only the members the program uses, each doing real work.
Imports System.Data.SQLite
Imports System.Runtime.CompilerServices
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace ToolKit

    Public Module extensions

        ''' <summary>"1" (or any other non-zero number, or "True") is True; "0", "" and "False" are False.</summary>
        <Extension>
        Public Function ToBool(s As String) As Boolean
            If String.IsNullOrWhiteSpace(s) Then Return False
            s = s.Trim
            Dim b As Boolean
            If Boolean.TryParse(s, b) Then Return b
            Dim n As Double
            If Double.TryParse(s, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, n) Then Return n <> 0
            Return False
        End Function

        <Extension>
        Public Function ToBool(i As Integer) As Boolean
            Return i <> 0
        End Function

        ''' <summary>True is 1 (not VB's -1), False is 0: the results are stored as digit flags.</summary>
        <Extension>
        Public Function ToInt(b As Boolean) As Integer
            Return If(b, 1, 0)
        End Function

        ''' <summary>Integer value of a JSON number, boolean or numeric string; 0 otherwise.</summary>
        <Extension>
        Public Function ToInt(t As JToken) As Integer
            If t Is Nothing Then Return 0
            Select Case t.Type
                Case JTokenType.Integer, JTokenType.Float
                    Return CInt(t.Value(Of Double)())
                Case JTokenType.Boolean
                    Return If(t.Value(Of Boolean)(), 1, 0)
                Case JTokenType.String
                    Dim d As Double
                    If Double.TryParse(t.Value(Of String)().Trim, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return CInt(d)
            End Select
            Return 0
        End Function

        <Extension>
        Public Function ToInt(e As [Enum]) As Integer
            Return Convert.ToInt32(e)
        End Function

        ''' <summary>
        ''' Parses s into obj; True only when s is a JSON object holding every one of keys.
        ''' </summary>
        <Extension>
        Public Function ValidateJson(s As String, ByRef obj As JObject, keys As List(Of String)) As Boolean
            obj = Nothing
            If String.IsNullOrWhiteSpace(s) Then Return False
            Try
                Dim tok = JToken.Parse(s)
                If tok.Type <> JTokenType.Object Then Return False
                obj = CType(tok, JObject)
            Catch ex As JsonException
                Return False
            End Try
            If keys IsNot Nothing Then
                For Each k In keys
                    If obj.Property(k) Is Nothing Then Return False
                Next
            End If
            Return True
        End Function

    End Module

    ''' <summary>Same values as Microsoft.VisualBasic.DateInterval.</summary>
    Public Enum DateInterval
        Year = 0
        Quarter = 1
        Month = 2
        DayOfYear = 3
        Day = 4
        WeekOfYear = 5
        Weekday = 6
        Hour = 7
        Minute = 8
        Second = 9
    End Enum

    Public NotInheritable Class common

        Private Shared ReadOnly fileLock As New Object

        ''' <summary>
        ''' Writes text to path (created with its folder if missing), appending when append is
        ''' set. Non-empty text is written as one line (a line end follows) unless noNewLine is set.
        ''' </summary>
        Public Shared Sub FileWrite(path As String, text As String, append As Boolean, Optional noNewLine As Boolean = False)
            SyncLock fileLock
                Dim dir = IO.Path.GetDirectoryName(path)
                If Not String.IsNullOrEmpty(dir) AndAlso Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
                If text Is Nothing Then text = ""
                If text.Length > 0 AndAlso Not noNewLine Then text &= Environment.NewLine
                Using sw As New IO.StreamWriter(path, append, New UTF8Encoding(False))
                    sw.Write(text)
                End Using
            End SyncLock
        End Sub

        ''' <summary>Newtonsoft serialization (honours JsonIgnore); Nothing settings = defaults.</summary>
        Public Shared Function ToJson(obj As Object, Optional settings As JsonSerializerSettings = Nothing) As String
            Return JsonConvert.SerializeObject(obj, settings)
        End Function

        ''' <summary>d2 - d1 in whole units of interval, signed unless absolute is set.</summary>
        Public Shared Function DateDiff(interval As DateInterval, d1 As Date, d2 As Date, Optional absolute As Boolean = False) As Long
            Dim r As Long = Microsoft.VisualBasic.DateAndTime.DateDiff(CType(interval, Microsoft.VisualBasic.DateInterval), d1, d2)
            Return If(absolute, Math.Abs(r), r)
        End Function

    End Class

    ''' <summary>
    ''' Creates table DestinationTableName on a SQLite connection from a reader schema table
    ''' (GetSchemaTable: ColumnName, DataType, ColumnSize, AllowDBNull, IsKey, IsAutoIncrement),
    ''' optionally extended with a COLUMN_DEFAULT column holding Access default expressions.
    ''' </summary>
    Public Class SQLiteTableCreator
        Private ReadOnly cn As SQLiteConnection
        Public DestinationTableName As String

        Public Sub New(cn As SQLiteConnection)
            Me.cn = cn
        End Sub

        Public Function Create(schema As DataTable) As Boolean
            Dim sql = GetCreateSql(schema)
            Using cmd As New SQLiteCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        End Function

        Public Function GetCreateSql(schema As DataTable) As String
            Dim cols As New List(Of String)
            Dim keys As New List(Of String)
            Dim autoKey As String = Nothing
            For Each r As DataRow In schema.Rows
                Dim name = r("ColumnName").ToString
                Dim auto = Flag(r, "IsAutoIncrement")
                If Flag(r, "IsKey") Then keys.Add(name)
                If auto Then autoKey = name
                Dim def As String = SqlType(r)
                If auto Then
                    def = "INTEGER PRIMARY KEY AUTOINCREMENT"
                Else
                    If schema.Columns.Contains("AllowDBNull") AndAlso Not IsDBNull(r("AllowDBNull")) AndAlso Not CBool(r("AllowDBNull")) Then def &= " NOT NULL"
                    If schema.Columns.Contains("COLUMN_DEFAULT") Then
                        Dim d = DefaultLiteral(r("COLUMN_DEFAULT"), r("DataType"))
                        If d IsNot Nothing Then def &= " DEFAULT " & d
                    End If
                End If
                cols.Add(Quote(name) & " " & def)
            Next
            ' An autoincrement column is the key by itself; other key columns make a table key.
            If autoKey Is Nothing AndAlso keys.Count > 0 Then cols.Add("PRIMARY KEY (" & String.Join(", ", keys.Select(Function(k) Quote(k))) & ")")
            Return "CREATE TABLE " & Quote(DestinationTableName) & " (" & String.Join(", ", cols) & ")"
        End Function

        Private Shared Function Flag(r As DataRow, col As String) As Boolean
            Return r.Table.Columns.Contains(col) AndAlso Not IsDBNull(r(col)) AndAlso CBool(r(col))
        End Function

        Private Shared Function Quote(name As String) As String
            Return "[" & name.Replace("]", "]]") & "]"
        End Function

        Private Shared Function SqlType(r As DataRow) As String
            Dim t As Type = TryCast(r("DataType"), Type)
            Dim size As Integer = 0
            If r.Table.Columns.Contains("ColumnSize") AndAlso Not IsDBNull(r("ColumnSize")) Then size = CInt(r("ColumnSize"))
            If t Is Nothing Then Return "TEXT"
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Boolean : Return "BOOLEAN"
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                    Return "INTEGER"
                Case TypeCode.Single, TypeCode.Double : Return "DOUBLE"
                Case TypeCode.Decimal : Return "DECIMAL"
                Case TypeCode.DateTime : Return "DATETIME"
                Case TypeCode.String, TypeCode.Char
                    ' Access memo fields report a huge size: those become TEXT.
                    If size > 0 AndAlso size < 65536 Then Return "VARCHAR(" & size & ")"
                    Return "TEXT"
            End Select
            If t Is GetType(Guid) Then Return "GUID"
            If t Is GetType(Byte()) Then Return "BLOB"
            Return "TEXT"
        End Function

        ''' <summary>SQLite literal for an Access default expression; Nothing when none or not translatable.</summary>
        Private Shared Function DefaultLiteral(v As Object, dataType As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
            Dim s = v.ToString.Trim
            If s.StartsWith("=") Then s = s.Substring(1).Trim
            If s.Length = 0 Then Return Nothing
            If s.Length >= 2 AndAlso ((s.StartsWith("""") AndAlso s.EndsWith("""")) OrElse (s.StartsWith("'") AndAlso s.EndsWith("'"))) Then
                Return "'" & s.Substring(1, s.Length - 2).Replace("'", "''") & "'"
            End If
            Select Case s.ToLowerInvariant
                Case "now()" : Return "CURRENT_TIMESTAMP"
                Case "date()" : Return "CURRENT_DATE"
                Case "time()" : Return "CURRENT_TIME"
                Case "yes", "true", "on" : Return "1"
                Case "no", "false", "off" : Return "0"
            End Select
            Dim n As Double
            If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, n) Then
                Return n.ToString(Globalization.CultureInfo.InvariantCulture)
            End If
            ' A bare word in a text column is taken as text.
            If TypeOf dataType Is Type AndAlso CType(dataType, Type) Is GetType(String) Then Return "'" & s.Replace("'", "''") & "'"
            Return Nothing
        End Function
    End Class

End Namespace
