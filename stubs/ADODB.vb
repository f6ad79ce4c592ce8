' Stand-in for ADO (ActiveX Data Objects) with the Jet provider, which needs COM and is not here.
' It hands the program's SQL on to SQLite through Mono.Data.Sqlite; only the members that the
' program calls are here.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.ADODB

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Class Connection
        Public Property ConnectionString As String
        Friend Db As SqliteConnection

        ''' <summary>Opens the file after "Data Source="; like Jet, throws for a missing file or a
        ''' file that is not a database.</summary>
        Public Sub Open()
            Dim file As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Db = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            Db.Open()
            Try
                Query("select count(*) from sqlite_master", False)
            Catch
                Db.Close()
                Throw
            End Try
        End Sub

        ''' <summary>Runs a query and reads all its rows; Jet took foods.group, which SQLite reads
        ''' as a keyword, so a ".group" is quoted first.</summary>
        Friend Function Query(sql As String, withRowid As Boolean) As Recordset
            sql = Regex.Replace(sql, "\.group\b", ".""group""", RegexOptions.IgnoreCase)
            If withRowid Then sql = Regex.Replace(sql, "^\s*select\s", "select rowid as adodb_rowid, ", RegexOptions.IgnoreCase)
            Dim rs As New Recordset
            Using c As New SqliteCommand(sql, Db), r As SqliteDataReader = c.ExecuteReader()
                For i As Integer = 0 To r.FieldCount - 1
                    rs.Names.Add(r.GetName(i))
                    rs.Types.Add(r.GetFieldType(i))
                Next
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    r.GetValues(row)
                    rs.Rows.Add(row)
                End While
            End Using
            rs.IsOpen = True
            Return rs
        End Function
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String

        Public Function Execute() As Recordset
            Return ActiveConnection.Query(CommandText, False)
        End Function
    End Class

    Public Class Recordset
        Friend Names As New List(Of String)
        Friend Types As New List(Of Type)
        Friend Rows As New List(Of Object())
        Friend IsOpen As Boolean
        Private Position As Integer
        Private Table As String
        Private Connection As Connection
        Private Changed As New List(Of Integer)

        ''' <summary>Opens an updatable recordset that keeps the table and each row's rowid.</summary>
        Public Sub Open(Source As String, ActiveConnection As Connection, CursorType As CursorTypeEnum, LockType As LockTypeEnum)
            Dim loaded As Recordset = ActiveConnection.Query(Source, True)
            Names = loaded.Names
            Types = loaded.Types
            Rows = loaded.Rows
            Position = 0
            Table = Regex.Match(Source, "\sfrom\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
            Connection = ActiveConnection
            IsOpen = True
        End Sub

        Public Sub Close()
            If Not IsOpen Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            IsOpen = False
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return Position >= Rows.Count
            End Get
        End Property

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True.")
            Position += 1
            Changed.Clear()
        End Sub

        Public Function Fields(Name As String) As Field
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Dim index As Integer = Names.FindIndex(Function(n) String.Equals(n, Name, StringComparison.OrdinalIgnoreCase))
            If index < 0 Then Throw New IndexOutOfRangeException("Item cannot be found in the collection: " & Name)
            Return New Field(Me, index)
        End Function

        Friend Property Item(index As Integer) As Object
            Get
                Return Rows(Position)(index)
            End Get
            Set(value As Object)
                ' Like ADO, a value that does not fit the field's type is refused and the field keeps its own.
                If Types(index) IsNot GetType(String) Then CompilerServices.Conversions.ChangeType(value, Types(index))
                Rows(Position)(index) = value
                If Not Changed.Contains(index) Then Changed.Add(index)
            End Set
        End Property

        ''' <summary>Writes the current row's changed fields back to its table.</summary>
        Public Sub Update()
            Dim row As Object() = Rows(Position)
            For Each index As Integer In Changed
                Using c As New SqliteCommand("update " & Table & " set """ & Names(index) & """ = @value where rowid = @rowid", Connection.Db)
                    c.Parameters.AddWithValue("@value", row(index))
                    c.Parameters.AddWithValue("@rowid", row(Names.IndexOf("adodb_rowid")))
                    c.ExecuteNonQuery()
                End Using
            Next
            Changed.Clear()
        End Sub
    End Class

    Public Class Field
        Private ReadOnly Owner As Recordset
        Private ReadOnly Index As Integer

        Friend Sub New(owner As Recordset, index As Integer)
            Me.Owner = owner
            Me.Index = index
        End Sub

        Public Property Value As Object
            Get
                Return Owner.Item(Index)
            End Get
            Set(value As Object)
                Owner.Item(Index) = value
            End Set
        End Property
    End Class

End Namespace
