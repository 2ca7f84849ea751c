' Stand-in for the VistaDB 5 direct data access (DDA) engine, which can't be had here: opening a
' database, defining and creating a table with its identity, defaults and indexes, and packing
' (SQLite VACUUM), written from the calls in dbConClass.vb and VistaDBConn.vb.
Imports System.Data
Imports Mono.Data.Sqlite
Imports VistaDB.Provider

Namespace VistaDB.DDA

    Public Enum VistaDBOperationStatusTypes
        DatabaseOpen
        Packing
        DatabaseClose
    End Enum

    Public Interface IVistaDBOperationCallbackStatus
        ReadOnly Property Progress As Integer
        ReadOnly Property Operation As VistaDBOperationStatusTypes
        ReadOnly Property ObjectName As String
    End Interface

    Public Delegate Sub OperationCallbackDelegate(operationCallbackDelegate As IVistaDBOperationCallbackStatus)

    Public Interface IVistaDBDDA
        Inherits IDisposable
        Function OpenDatabase(fileName As String, mode As VistaDBDatabaseOpenMode, encryptionPhrase As String) As IVistaDBDatabase
        Sub PackDatabase(fileName As String, encryptionPhrase As String, backup As Boolean, operationCallback As OperationCallbackDelegate)
    End Interface

    Public Interface IVistaDBDatabase
        Inherits IDisposable
        Function NewTable(tableName As String) As IVistaDBTableSchema
        Function CreateTable(schema As IVistaDBTableSchema, exclusive As Boolean, [readOnly] As Boolean) As IVistaDBTable
    End Interface

    Public Interface IVistaDBTableSchema
        Inherits IDisposable
        Sub AddColumn(columnName As String, type As VistaDBType, Optional maxLength As Integer = 0)
        Sub DefineColumnAttributes(columnName As String, allowNull As Boolean, [readOnly] As Boolean, encrypted As Boolean, packed As Boolean, Optional caption As String = Nothing, Optional description As String = Nothing)
        Sub DefineIdentity(columnName As String, seedValue As String, stepExpression As String)
    End Interface

    Public Interface IVistaDBTable
        Inherits IDisposable
        Sub CreateIndex(indexName As String, keyExpression As String, primary As Boolean, unique As Boolean)
        Sub CreateDefaultValue(columnName As String, expression As String, useInUpdate As Boolean, description As String)
    End Interface

    Public Class VistaDBEngine
        Private Shared ReadOnly mConnections As New VistaDBEngine

        Public Shared ReadOnly Property Connections As VistaDBEngine
            Get
                Return mConnections
            End Get
        End Property

        Public Function OpenDDA() As IVistaDBDDA
            Return New Dda()
        End Function
    End Class

    Friend Class Dda
        Implements IVistaDBDDA

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Public Function OpenDatabase(fileName As String, mode As VistaDBDatabaseOpenMode, encryptionPhrase As String) As IVistaDBDatabase Implements IVistaDBDDA.OpenDatabase
            ' The encryption phrase is ignored in this stub, unlike VistaDB, which uses it to open
            ' an encrypted database.
            Dim cs As String = "Data Source=" & fileName
            ' Any mode whose name does not end in ReadOnly opens an ordinary shared read-write
            ' connection in this stub, so the exclusive modes lock nothing, unlike VistaDB, which
            ' opens the file exclusively for them.
            If mode.ToString().EndsWith("ReadOnly") Then cs &= ";open mode=NonexclusiveReadOnly"
            Dim conn As New VistaDBConnection(cs)
            conn.Open()
            Return New DdaDatabase(conn)
        End Function

        ''' <summary>Compacts the database file in place (VACUUM on its own connection).</summary>
        Public Sub PackDatabase(fileName As String, encryptionPhrase As String, backup As Boolean, operationCallback As OperationCallbackDelegate) Implements IVistaDBDDA.PackDatabase
            If operationCallback IsNot Nothing Then operationCallback(New PackStatus(0, fileName))
            Using conn As New SqliteConnection("Data Source=" & VistaDBConnection.FilePath(fileName) & ";FailIfMissing=True")
                conn.Open()
                Using cmd As SqliteCommand = conn.CreateCommand()
                    cmd.CommandText = "VACUUM"
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As SqliteException
                        Throw TSql.Wrap(ex)
                    End Try
                End Using
            End Using
            If operationCallback IsNot Nothing Then operationCallback(New PackStatus(100, fileName))
        End Sub
    End Class

    Friend Class PackStatus
        Implements IVistaDBOperationCallbackStatus

        Private ReadOnly mProgress As Integer
        Private ReadOnly mName As String

        Public Sub New(progress As Integer, name As String)
            mProgress = progress
            mName = name
        End Sub

        Public ReadOnly Property Progress As Integer Implements IVistaDBOperationCallbackStatus.Progress
            Get
                Return mProgress
            End Get
        End Property

        Public ReadOnly Property Operation As VistaDBOperationStatusTypes Implements IVistaDBOperationCallbackStatus.Operation
            Get
                Return VistaDBOperationStatusTypes.Packing
            End Get
        End Property

        Public ReadOnly Property ObjectName As String Implements IVistaDBOperationCallbackStatus.ObjectName
            Get
                Return mName
            End Get
        End Property
    End Class

    Friend Class DdaDatabase
        Implements IVistaDBDatabase

        Private ReadOnly mConn As VistaDBConnection

        Public Sub New(conn As VistaDBConnection)
            mConn = conn
        End Sub

        Public Function NewTable(tableName As String) As IVistaDBTableSchema Implements IVistaDBDatabase.NewTable
            Return New DdaTableSchema With {.Name = tableName}
        End Function

        ''' <summary>The table is written when the returned object is disposed, so that the
        ''' defaults and indexes defined on it go into the one CREATE TABLE.</summary>
        Public Function CreateTable(schema As IVistaDBTableSchema, exclusive As Boolean, [readOnly] As Boolean) As IVistaDBTable Implements IVistaDBDatabase.CreateTable
            ' The exclusive and read-only flags are ignored in this stub, and the table works on
            ' the database's shared connection, unlike VistaDB, which opens the new table with
            ' those settings.
            Return New DdaTable(mConn, CType(schema, DdaTableSchema))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mConn.Dispose()
        End Sub
    End Class

    Friend Class DdaColumn
        Public Name As String
        Public Type As VistaDBType
        Public MaxLength As Integer
        Public AllowNull As Boolean = True
        Public Identity As Boolean
        Public Seed As Long = 1
        Public DefaultValue As String
    End Class

    Friend Class DdaTableSchema
        Implements IVistaDBTableSchema

        Public Name As String
        Public ReadOnly Columns As New List(Of DdaColumn)

        Public Function Column(name As String) As DdaColumn
            Return Columns.Find(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Sub AddColumn(columnName As String, type As VistaDBType, Optional maxLength As Integer = 0) Implements IVistaDBTableSchema.AddColumn
            Columns.Add(New DdaColumn With {.Name = columnName, .Type = type, .MaxLength = maxLength})
        End Sub

        Public Sub DefineColumnAttributes(columnName As String, allowNull As Boolean, [readOnly] As Boolean, encrypted As Boolean, packed As Boolean, Optional caption As String = Nothing, Optional description As String = Nothing) Implements IVistaDBTableSchema.DefineColumnAttributes
            ' Only allowNull is kept in this stub; the read-only, encrypted and packed flags, the
            ' caption and the description are dropped, unlike VistaDB, which stores them with the
            ' column.
            Column(columnName).AllowNull = allowNull
        End Sub

        Public Sub DefineIdentity(columnName As String, seedValue As String, stepExpression As String) Implements IVistaDBTableSchema.DefineIdentity
            Column(columnName).Identity = True
            ' The step expression is ignored in this stub, so numbering always goes up by one,
            ' unlike VistaDB, which steps the identity by that expression.
            Column(columnName).Seed = CLng(seedValue)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class DdaTable
        Implements IVistaDBTable

        Private ReadOnly mConn As VistaDBConnection
        Private ReadOnly mSchema As DdaTableSchema
        Private ReadOnly mIndexes As New List(Of String)

        Public Sub New(conn As VistaDBConnection, schema As DdaTableSchema)
            mConn = conn
            mSchema = schema
        End Sub

        Public Sub CreateIndex(indexName As String, keyExpression As String, primary As Boolean, unique As Boolean) Implements IVistaDBTable.CreateIndex
            Dim cols() As String = keyExpression.Split(";"c)
            ' the identity column is the table's primary key already
            If primary AndAlso cols.Length = 1 AndAlso mSchema.Column(cols(0)) IsNot Nothing AndAlso mSchema.Column(cols(0)).Identity Then Return
            mIndexes.Add("CREATE " & If(unique OrElse primary, "UNIQUE ", "") & "INDEX [" & mSchema.Name & "_" & indexName & "] ON [" &
                         mSchema.Name & "] (" & String.Join(", ", cols) & ")")
        End Sub

        Public Sub CreateDefaultValue(columnName As String, expression As String, useInUpdate As Boolean, description As String) Implements IVistaDBTable.CreateDefaultValue
            mSchema.Column(columnName).DefaultValue = expression
        End Sub

        Private Shared Function SqlType(c As DdaColumn) As String
            Select Case c.Type
                Case VistaDBType.Int : Return "INT"
                Case VistaDBType.SmallInt : Return "SMALLINT"
                Case VistaDBType.BigInt : Return "BIGINT"
                Case VistaDBType.Bit : Return "BIT"
                Case VistaDBType.DateTime : Return "DATETIME"
                Case VistaDBType.Real : Return "REAL"
                Case VistaDBType.Image, VistaDBType.VarBinary : Return "IMAGE"
                Case VistaDBType.Text, VistaDBType.NText : Return "NTEXT COLLATE NOCASE"
                ' Any VistaDBType not listed above becomes an NVARCHAR text column in this stub
                ' (length 50 when no length is given), unlike VistaDB, which creates a column of
                ' the type asked for.
                Case Else : Return "NVARCHAR(" & If(c.MaxLength > 0, c.MaxLength, 50) & ") COLLATE NOCASE"
            End Select
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Dim defs As New List(Of String)
            Dim seed As DdaColumn = Nothing
            For Each c As DdaColumn In mSchema.Columns
                If c.Identity Then
                    defs.Add("[" & c.Name & "] INTEGER PRIMARY KEY" & If(c.Seed = 1, " AUTOINCREMENT", ""))
                    seed = c
                Else
                    defs.Add("[" & c.Name & "] " & SqlType(c) & If(c.AllowNull, "", " NOT NULL") &
                             If(c.DefaultValue Is Nothing, "", " DEFAULT ('" & c.DefaultValue.Replace("'", "''") & "')"))
                End If
            Next
            Dim sql As New List(Of String) From {"CREATE TABLE [" & mSchema.Name & "] (" & String.Join(", ", defs) & ")"}
            sql.AddRange(mIndexes)
            ' an identity seed other than 1: the first row takes the seed, and numbering goes on from
            ' the largest value (no AUTOINCREMENT, whose counter would ignore the change)
            If seed IsNot Nothing AndAlso seed.Seed <> 1 Then
                sql.Add("CREATE TRIGGER [" & mSchema.Name & "_seed] AFTER INSERT ON [" & mSchema.Name & "] WHEN new.[" & seed.Name &
                        "] = 1 AND (SELECT count(*) FROM [" & mSchema.Name & "]) = 1 BEGIN UPDATE [" & mSchema.Name & "] SET [" & seed.Name &
                        "] = " & seed.Seed & " WHERE [" & seed.Name & "] = 1; END")
            End If
            Using cmd As SqliteCommand = mConn.Inner.CreateCommand()
                For Each s As String In sql
                    cmd.CommandText = s
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As SqliteException
                        Throw TSql.Wrap(ex)
                    End Try
                Next
            End Using
        End Sub
    End Class

End Namespace
