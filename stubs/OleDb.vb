' Stands in for the Jet OLE DB provider of System.Data.OleDb (Mono's throws "not implemented"), on
' SQLite via Mono.Data.Sqlite. The file named by DATA SOURCE is opened (created when missing); the
' Jet password is not used. Jet SQL is rewritten outside quoted literals: CDate('text') to a
' 'yyyy-MM-dd HH:mm:ss' literal, SELECT TOP n to LIMIT n, DELETE * to DELETE, True/False to 1/0.
' Mono.Data.Sqlite gives DATETIME columns as Date and BIT ones as Boolean by their declared types;
' 64-bit integers that fit come back as Integer, as from Jet.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private strConnection As String = ""
        Friend Db As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            strConnection = connectionString
        End Sub

        Public Property ConnectionString() As String
            Get
                Return strConnection
            End Get
            Set(ByVal value As String)
                If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is open.")
                strConnection = value
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                If Db Is Nothing Then Return ConnectionState.Closed
                Return Db.State
            End Get
        End Property

        ' Reads the schema at once, so a file that is not a SQLite database is refused here.
        Public Sub Open()
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
            Dim csb As New SqliteConnectionStringBuilder()
            For Each strPart As String In strConnection.Split(";"c)
                Dim i As Integer = strPart.IndexOf("="c)
                If i > 0 AndAlso String.Equals(strPart.Substring(0, i).Trim(), "DATA SOURCE", StringComparison.OrdinalIgnoreCase) Then
                    csb.DataSource = strPart.Substring(i + 1).Trim().Replace("\"c, "/"c)
                End If
            Next
            If String.IsNullOrEmpty(csb.DataSource) Then Throw New InvalidOperationException("No DATA SOURCE.")
            Db = New SqliteConnection(csb.ToString())
            Try
                Db.Open()
                Using cmd As New SqliteCommand("SELECT count(*) FROM sqlite_master", Db)
                    cmd.ExecuteScalar()
                End Using
            Catch
                Close()
                Throw
            End Try
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub
    End Class

    Public Class OleDbParameter
        Public ParameterName As String
        Public Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits Collections.ObjectModel.Collection(Of OleDbParameter)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            AddWithValue = New OleDbParameter With {.ParameterName = name, .Value = value}
            Add(AddWithValue)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property Connection() As OleDbConnection
        Public Property CommandText() As String = ""
        Public Property CommandType() As CommandType = CommandType.Text
        Public ReadOnly Property Parameters() As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, Optional ByVal connection As OleDbConnection = Nothing)
            CommandText = sql
            Me.Connection = connection
        End Sub

        ' Literals and [names] are matched whole, so nothing inside them is rewritten.
        Private Shared ReadOnly rxJet As New Regex("\bCDate\s*\(\s*'((?:[^']|'')*)'\s*\)|'(?:[^']|'')*'|""[^""]*""|\[[^\]]*\]|" &
            "\bSELECT\s+TOP\s+(\d+)\b|\bDELETE\s+\*\s*FROM\b|\bTrue\b|\bFalse\b|\?", RegexOptions.IgnoreCase)

        Private Shared Function DateText(ByVal d As Date) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Translate(ByVal sql As String) As String
            Dim intParam As Integer = 0
            Dim strLimit As String = ""
            sql = rxJet.Replace(sql,
                Function(m As Match) As String
                    Dim s As String = m.Value.ToUpperInvariant()
                    If m.Groups(1).Success Then Return "'" & DateText(Date.Parse(m.Groups(1).Value.Replace("''", "'"), CultureInfo.CurrentCulture)) & "'"
                    If m.Groups(2).Success Then
                        strLimit = " LIMIT " & m.Groups(2).Value
                        Return "SELECT"
                    End If
                    If s.StartsWith("DELETE") Then Return "DELETE FROM"
                    If s = "TRUE" Then Return "1"
                    If s = "FALSE" Then Return "0"
                    If s <> "?" Then Return m.Value
                    intParam += 1
                    Return "@p" & intParam
                End Function)
            If strLimit <> "" Then sql = sql.TrimEnd(" "c, ";"c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab) & strLimit
            Return sql
        End Function

        ' A new SQLite command each time, so a reader from an earlier call stays usable.
        Private Function Prepare() As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
            Dim cmd As New SqliteCommand(Translate(CommandText), Connection.Db)
            For i As Integer = 0 To Parameters.Count - 1
                Dim v As Object = Parameters(i).Value
                ' A Nothing value is bound as NULL here, whereas the OLE DB provider treats a
                ' parameter whose Value is Nothing as not supplied, and the command fails.
                If v Is Nothing Then v = DBNull.Value
                ' A Date is bound as text in the 'yyyy-MM-dd HH:mm:ss' form and a Boolean as 1 or
                ' 0, where the Jet provider binds them as a date value and a boolean value.
                If TypeOf v Is Date Then v = DateText(CDate(v))
                If TypeOf v Is Boolean Then v = If(CBool(v), 1, 0)
                cmd.Parameters.Add(New SqliteParameter("@p" & (i + 1), v))
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim cmd As SqliteCommand = Prepare()
            Try
                Return New OleDbDataReader(cmd, cmd.ExecuteReader(behavior))
            Catch
                cmd.Dispose()
                Throw
            End Try
        End Function

        ' The first column of the first row, or Nothing when there is no row.
        Public Function ExecuteScalar() As Object
            Dim r As OleDbDataReader = ExecuteReader()
            Try
                If r.Read() Then Return r(0)
                Return Nothing
            Finally
                r.Close()
            End Try
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly cmd As SqliteCommand
        Private ReadOnly rdr As SqliteDataReader

        Friend Sub New(ByVal command As SqliteCommand, ByVal reader As SqliteDataReader)
            cmd = command
            rdr = reader
        End Sub

        Public Function Read() As Boolean
            Return rdr.Read()
        End Function

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return rdr.HasRows
            End Get
        End Property

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return rdr.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal i As Integer) As String
            Return rdr.GetName(i)
        End Function

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Dim v As Object = rdr.GetValue(i)
                If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                Return v
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Item(rdr.GetOrdinal(name))
            End Get
        End Property

        Public Sub Close()
            ' Also disposes the command this reader was made from, which the OleDb reader's Close
            ' does not do.
            rdr.Close()
            cmd.Dispose()
        End Sub
    End Class

End Namespace
