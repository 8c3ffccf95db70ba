' Stand-in, not part of RemoteInfo: the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0) does not exist here.
' These classes take the place of System.Data.OleDb's with exactly the members the program calls and hand on
' to SQLite (Mono.Data.Sqlite); remoteinfo.mdb is then an SQLite file. Only the Jet SQL the program issues is
' translated: "delete * from", #MM/dd/yyyy hh:mm:ss# and 'dd-MM-yyyy hh:mm:ss' date literals (stored as
' 'yyyy-MM-dd HH:mm:ss' so that they compare and sort as dates), "SET table.column =", "ALTER TABLE ..
' ALTER COLUMN" (SQLite columns have no fixed type, so only the column's existence is checked), "INT IDENTITY",
' Jet's True = -1 / False = 0 (also for parameters), Jet's Yes/No (BIT) columns that never hold Null (a row
' without a value, or given Null, reads False), and the Jet functions First, Left and Mid.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Private verbindung As String = ""
        Private datei As String = ""
        Friend sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetLeft))
            SqliteFunction.RegisterFunction(GetType(JetMid))
            SqliteFunction.RegisterFunction(GetType(JetFirst))
        End Sub

        ''' <summary>
        ''' "Provider=...;Data source=datei": only the file is used.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                Return verbindung
            End Get
            Set(value As String)
                verbindung = value
                Dim m As Match = Regex.Match(value, "data source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
                datei = If(m.Success, m.Groups(1).Value.Trim, "")
                If IO.Path.DirectorySeparatorChar = "/"c Then datei = datei.Replace("\", "/")
            End Set
        End Property

        Public ReadOnly Property DataSource As String
            Get
                Return datei
            End Get
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                If sqlite Is Nothing Then Return ConnectionState.Closed
                Return sqlite.State
            End Get
        End Property

        Public Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("Die Verbindung ist bereits geöffnet.")
            sqlite = New SqliteConnection("Data Source=" & datei & ";Version=3;FailIfMissing=True")
            sqlite.Open()
        End Sub

        Public Sub Close()
            If sqlite Is Nothing Then Exit Sub
            sqlite.Close()
            sqlite = Nothing
        End Sub

    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly werte As New List(Of Object)

        ''' <summary>
        ''' Jet binds "?" parameters by position; the name is not used.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
            werte.Add(value)
            Return value
        End Function
    End Class

    Public Class OleDbCommand

        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Private Function Befehl() As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("Die Verbindung ist nicht geöffnet.")
            End If
            Dim c As SqliteCommand = Connection.sqlite.CreateCommand()
            c.CommandText = Jet.Sql(CommandText)
            For Each w As Object In Parameters.werte
                If TypeOf w Is Boolean Then w = If(CBool(w), -1, 0)
                c.Parameters.Add(New SqliteParameter With {.Value = w})
            Next
            Return c
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = Befehl()
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using c As SqliteCommand = Befehl()
                Return c.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' The rows are read at once, so no statement stays open when the program closes the connection
        ''' without closing the reader.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Using c As SqliteCommand = Befehl()
                Using r As SqliteDataReader = c.ExecuteReader()
                    Dim dt As New DataTable
                    ' As in Jet's adapter, the table takes no NOT NULL (the BIT columns) and no length from the schema:
                    ' it is loaded without checking them (a longer text than its column declares), then they are dropped.
                    Dim ds As New DataSet With {.EnforceConstraints = False}
                    ds.Tables.Add(dt)
                    dt.Load(r)
                    For Each spalte As DataColumn In dt.Columns
                        spalte.AllowDBNull = True
                        spalte.MaxLength = -1
                    Next
                    ds.Tables.Remove(dt)
                    Return New OleDbDataReader(dt)
                End Using
            End Using
        End Function

    End Class

    Public Class OleDbDataReader

        Friend ReadOnly Tabelle As DataTable
        Private zeile As Integer = -1

        Friend Sub New(ByVal dt As DataTable)
            Tabelle = dt
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Tabelle.Rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            zeile += 1
            Return zeile < Tabelle.Rows.Count
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return Tabelle.Rows(zeile)(i)
        End Function

        ' The rows were read at ExecuteReader, so closing holds nothing more.
        Public Sub Close()
        End Sub

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return GetValue(i)
            End Get
        End Property

        Public Function GetSchemaTable() As DataTable
            Dim s As New DataTable
            s.Columns.Add("ColumnName", GetType(String))
            s.Columns.Add("DataType", GetType(Type))
            For Each c As DataColumn In Tabelle.Columns
                s.Rows.Add(c.ColumnName, c.DataType)
            Next
            Return s
        End Function

    End Class

    Public Class OleDbDataAdapter

        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Like Jet's adapter, a closed connection is opened for the fill and closed again.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim zu As Boolean = SelectCommand.Connection.State <> ConnectionState.Open
            If zu Then SelectCommand.Connection.Open()
            Try
                Dim dt As DataTable = SelectCommand.ExecuteReader().Tabelle
                dataSet.Tables.Add(dt)
                Return dt.Rows.Count
            Finally
                If zu Then SelectCommand.Connection.Close()
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Translates the Jet SQL that the program issues into SQLite's.
    ''' </summary>
    Friend Module Jet

        Function Sql(ByVal xsql As String) As String
            Dim s As String = xsql
            Dim m As Match = Regex.Match(s, "^\s*alter\s+table\s+(\w+)\s+alter\s+column\s+(\w+)", RegexOptions.IgnoreCase)
            If m.Success Then Return "SELECT " & m.Groups(2).Value & " FROM " & m.Groups(1).Value & " LIMIT 0"
            ' String literals are translated apart from the rest, so words inside them stay as they are.
            Dim ddl As Boolean = Regex.IsMatch(s, "^\s*(create|alter)\s+table\b", RegexOptions.IgnoreCase)
            Dim teile() As String = Regex.Split(s, "('(?:[^']|'')*')")
            For i As Integer = 0 To teile.Length - 1
                If teile(i).StartsWith("'") Then
                    teile(i) = Regex.Replace(teile(i), "^'(\d{2})-(\d{2})-(\d{4}) (\d{2}:\d{2}:\d{2})'$", "'$3-$2-$1 $4'")
                Else
                    Dim t As String = teile(i)
                    t = Regex.Replace(t, "#(\d{2})/(\d{2})/(\d{4}) (\d{2}:\d{2}:\d{2})#", "'$3-$1-$2 $4'")
                    t = Regex.Replace(t, "\bdelete\s+\*\s+from\b", "DELETE FROM", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\bset\s+\w+\.(\w+)\s*=", "SET $1 =", RegexOptions.IgnoreCase)
                    If ddl Then t = Regex.Replace(t, "\bbit\b", "BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\bint\s+identity\b", "INTEGER PRIMARY KEY", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\btrue\b", "-1", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\bfalse\b", "0", RegexOptions.IgnoreCase)
                    t = Regex.Replace(t, "\bleft\s*\(", """left""(", RegexOptions.IgnoreCase)
                    teile(i) = t
                End If
            Next
            Return String.Join("", teile)
        End Function

    End Module

    <SqliteFunction(Name:="left", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class JetLeft
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Strings.Left(args(0).ToString, CInt(args(1)))
        End Function
    End Class

    <SqliteFunction(Name:="mid", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class JetMid
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Strings.Mid(args(0).ToString, CInt(args(1)), CInt(args(2)))
        End Function
    End Class

    <SqliteFunction(Name:="first", Arguments:=1, FuncType:=FunctionType.Aggregate)>
    Public Class JetFirst
        Inherits SqliteFunction
        Public Overrides Sub [Step](ByVal args() As Object, ByVal stepNumber As Integer, ByRef contextData As Object)
            If stepNumber = 1 Then contextData = args(0)
        End Sub
        Public Overrides Function Final(ByVal contextData As Object) As Object
            Return If(contextData, DBNull.Value)
        End Function
    End Class

End Namespace
