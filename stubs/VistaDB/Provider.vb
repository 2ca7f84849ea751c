' Stand-in for the VistaDB 5 ADO.NET provider, which can't be had here: connection, command,
' parameters, reader, data adapter, command builder and transaction on the System.Data.Common
' bases, doing the work with SQLite through Mono.Data.Sqlite. The program's T-SQL is run by
' the small translator in TSql.vb.
Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite
Imports VistaDB.Diagnostic

Namespace VistaDB.Provider

    Public Class VistaDBConnection
        Inherits DbConnection

        Private mConnString As String = ""
        Friend Inner As SqliteConnection
        Friend CurrentTransaction As VistaDBTransaction
        ' SQLite locks the whole file for a write transaction, where VistaDB locks rows: a connection
        ' opened on the same file while another holds a transaction works inside that transaction.
        Friend Shared ReadOnly Writing As New Dictionary(Of String, VistaDBConnection)
        Private mBorrowed As Boolean

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            mConnString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return mConnString
            End Get
            Set(value As String)
                mConnString = value
            End Set
        End Property

        ''' <summary>The database file named by Data Source, with |DataDirectory| expanded.</summary>
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return FilePath(ConnValue("Data Source"))
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' Gives the SQLite library's version in this stub, unlike VistaDB, which reports
                ' the version of its own engine.
                Return SqliteConnection.SQLiteVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Inner Is Nothing Then Return ConnectionState.Closed
                Return Inner.State
            End Get
        End Property

        Private Function ConnValue(key As String) As String
            For Each part As String In mConnString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 AndAlso String.Equals(part.Substring(0, i).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(i + 1).Trim()
                End If
            Next
            Return ""
        End Function

        ''' <summary>Expands |DataDirectory| (the AppDomain's DataDirectory, else the program
        ''' folder) and turns the program's "\" separators into the platform's.</summary>
        Friend Shared Function FilePath(path As String) As String
            Const macro As String = "|DataDirectory|"
            If path.StartsWith(macro, StringComparison.OrdinalIgnoreCase) Then
                Dim dir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
                path = System.IO.Path.Combine(dir, path.Substring(macro.Length).TrimStart("\"c, "/"c))
            End If
            If System.IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            Return path
        End Function

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Return
            Dim owner As VistaDBConnection = Nothing
            SyncLock Writing
                Writing.TryGetValue(DataSource, owner)
            End SyncLock
            If owner IsNot Nothing AndAlso owner.Inner IsNot Nothing Then
                Inner = owner.Inner
                mBorrowed = True
                Return
            End If
            Dim cs As String = "Data Source=" & DataSource & ";FailIfMissing=True"
            If ConnValue("open mode").ToLowerInvariant().Contains("readonly") Then cs &= ";Read Only=True"
            Try
                Inner = New SqliteConnection(cs)
                Inner.Open()
                Using cmd As SqliteCommand = Inner.CreateCommand()
                    cmd.CommandText = TSql.SchemaViewSql
                    cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Inner = Nothing
                Throw TSql.Wrap(ex)
            End Try
        End Sub

        Public Overrides Sub Close()
            If CurrentTransaction IsNot Nothing Then CurrentTransaction.Finish()
            If mBorrowed Then
                Inner = Nothing
                mBorrowed = False
            ElseIf Inner IsNot Nothing Then
                Inner.Dispose()
                Inner = Nothing
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Releases the database files so they can be copied, packed or replaced.</summary>
        Public Shared Sub ClearAllPools()
            SqliteConnection.ClearAllPools()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Close()
            mConnString = "Data Source=" & databaseName
        End Sub

        Public Shadows Function BeginTransaction() As VistaDBTransaction
            Return CType(BeginDbTransaction(IsolationLevel.Unspecified), VistaDBTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            CurrentTransaction = New VistaDBTransaction(Me, Inner.BeginTransaction())
            SyncLock Writing
                Writing(DataSource) = Me
            End SyncLock
            Return CurrentTransaction
        End Function

        Public Shadows Function CreateCommand() As VistaDBCommand
            Return New VistaDBCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function
    End Class

    Public Class VistaDBTransaction
        Inherits DbTransaction

        Private ReadOnly mConn As VistaDBConnection
        Friend Inner As SqliteTransaction

        Friend Sub New(conn As VistaDBConnection, tx As SqliteTransaction)
            mConn = conn
            Inner = tx
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return mConn
            End Get
        End Property

        Public Shadows ReadOnly Property Connection As VistaDBConnection
            Get
                Return mConn
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return IsolationLevel.Serializable
            End Get
        End Property

        Public Overrides Sub Commit()
            Inner.Commit()
            Finish()
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
            Finish()
        End Sub

        Friend Sub Finish()
            If mConn.CurrentTransaction Is Me Then mConn.CurrentTransaction = Nothing
            SyncLock VistaDBConnection.Writing
                If VistaDBConnection.Writing.ContainsKey(mConn.DataSource) AndAlso VistaDBConnection.Writing(mConn.DataSource) Is mConn Then VistaDBConnection.Writing.Remove(mConn.DataSource)
            End SyncLock
        End Sub
    End Class

    Public Class VistaDBParameter
        Inherits DbParameter

        Private mName As String = ""
        Private mSourceColumn As String = ""
        Private mDirection As ParameterDirection = ParameterDirection.Input
        Private mDbType As DbType = DbType.String
        Friend VDBType As VistaDBType = VistaDBType.NVarChar

        Public Sub New()
        End Sub

        Public Sub New(name As String, type As VistaDBType)
            mName = name
            VDBType = type
        End Sub

        Public Overrides Property DbType As DbType
            Get
                Return mDbType
            End Get
            Set(value As DbType)
                mDbType = value
            End Set
        End Property

        Public Overrides Property Direction As ParameterDirection
            Get
                Return mDirection
            End Get
            Set(value As ParameterDirection)
                mDirection = value
            End Set
        End Property

        Public Overrides Property IsNullable As Boolean = True

        Public Overrides Property ParameterName As String
            Get
                Return mName
            End Get
            Set(value As String)
                mName = value
            End Set
        End Property

        Public Overrides Property Size As Integer

        Public Overrides Property SourceColumn As String
            Get
                Return mSourceColumn
            End Get
            Set(value As String)
                mSourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping As Boolean

        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current

        ''' <summary>Nothing means "not set": a procedure then uses its default, SQL gets NULL.</summary>
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            mDbType = DbType.String
        End Sub

        ''' <summary>The value as SQLite should store it, converted by the parameter's type.</summary>
        Friend Function DbValue() As Object
            Dim v As Object = Value
            If v Is Nothing OrElse v Is DBNull.Value Then Return DBNull.Value
            Try
                Select Case VDBType
                    Case VistaDBType.Bit
                        If Not TypeOf v Is Boolean Then Return Convert.ToBoolean(v)
                    Case VistaDBType.Int, VistaDBType.SmallInt, VistaDBType.BigInt
                        If TypeOf v Is String AndAlso IsNumeric(v) Then Return Convert.ToInt64(v)
                        If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
                        If TypeOf v Is [Enum] Then Return Convert.ToInt64(v)
                    Case VistaDBType.DateTime
                        If TypeOf v Is String Then Return Date.Parse(CStr(v))
                End Select
            Catch
            End Try
            Return v
        End Function
    End Class

    Public Class VistaDBParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly mList As New List(Of VistaDBParameter)

        Public Overloads Function Add(parameterName As String, type As VistaDBType) As VistaDBParameter
            Return Add(New VistaDBParameter(parameterName, type))
        End Function

        Public Overloads Function Add(parameterName As String, type As VistaDBType, size As Integer) As VistaDBParameter
            Dim p As VistaDBParameter = Add(parameterName, type)
            p.Size = size
            Return p
        End Function

        Public Overloads Function Add(parameterName As String, type As VistaDBType, size As Integer, sourceColumn As String) As VistaDBParameter
            Dim p As VistaDBParameter = Add(parameterName, type, size)
            p.SourceColumn = sourceColumn
            Return p
        End Function

        Public Overloads Function Add(parameter As VistaDBParameter) As VistaDBParameter
            mList.Add(parameter)
            Return parameter
        End Function

        Public Overloads Overrides Function Add(value As Object) As Integer
            mList.Add(CType(value, VistaDBParameter))
            Return mList.Count - 1
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As VistaDBParameter
            Dim p As New VistaDBParameter(parameterName, VistaDBType.NVarChar)
            ' Only Integer, Long and Short values get Int here, and every other value keeps
            ' NVarChar, so DbValue converts nothing else. The library's AddWithValue instead picks
            ' the parameter type from whatever value it is given, such as DateTime for a date or
            ' Bit for a Boolean.
            If TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Short Then p.VDBType = VistaDBType.Int
            p.Value = value
            Return Add(p)
        End Function

        Default Public Shadows Property Item(parameterName As String) As VistaDBParameter
            Get
                Return CType(GetParameter(parameterName), VistaDBParameter)
            End Get
            Set(value As VistaDBParameter)
                SetParameter(parameterName, value)
            End Set
        End Property

        Default Public Shadows Property Item(index As Integer) As VistaDBParameter
            Get
                Return mList(index)
            End Get
            Set(value As VistaDBParameter)
                mList(index) = value
            End Set
        End Property

        Friend ReadOnly Property List As List(Of VistaDBParameter)
            Get
                Return mList
            End Get
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return mList
            End Get
        End Property

        Public Overrides Sub AddRange(values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            mList.Clear()
        End Sub

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(mList, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Sub Insert(index As Integer, value As Object)
            mList.Insert(index, CType(value, VistaDBParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            mList.Remove(CType(value, VistaDBParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            mList.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            mList.RemoveAt(IndexOf(parameterName))
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return mList.Contains(TryCast(value, VistaDBParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return mList.IndexOf(TryCast(value, VistaDBParameter))
        End Function

        ''' <summary>Names match without case and with or without the leading "@".</summary>
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Dim n As String = parameterName.TrimStart("@"c)
            For i As Integer = 0 To mList.Count - 1
                If String.Equals(mList(i).ParameterName.TrimStart("@"c), n, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return mList.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return mList(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("Parameter " & parameterName & " not found")
            Return mList(i)
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            mList(index) = CType(value, VistaDBParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Add(value) Else mList(i) = CType(value, VistaDBParameter)
        End Sub
    End Class

    Public Class VistaDBCommand
        Inherits DbCommand

        Private mText As String = ""
        Private mConn As VistaDBConnection
        Private mTx As VistaDBTransaction
        Private ReadOnly mParams As New VistaDBParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(commandText As String)
            mText = commandText
        End Sub

        Public Sub New(commandText As String, connection As VistaDBConnection)
            mText = commandText
            mConn = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None

        Public Shadows Property Connection As VistaDBConnection
            Get
                Return mConn
            End Get
            Set(value As VistaDBConnection)
                mConn = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return mConn
            End Get
            Set(value As DbConnection)
                mConn = CType(value, VistaDBConnection)
            End Set
        End Property

        Public Shadows Property Transaction As VistaDBTransaction
            Get
                Return mTx
            End Get
            Set(value As VistaDBTransaction)
                mTx = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return mTx
            End Get
            Set(value As DbTransaction)
                mTx = CType(value, VistaDBTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As VistaDBParameterCollection
            Get
                Return mParams
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return mParams
            End Get
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New VistaDBParameter()
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run(False).Affected
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r As DbDataReader = ExecuteReader()
                If r.FieldCount > 0 AndAlso r.Read() Then Return r.GetValue(0)
            End Using
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As VistaDBDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As VistaDBDataReader
            Dim b As TSql.Batch = Run(True)
            Dim inner As DbDataReader = b.Result
            If inner Is Nothing Then inner = New DataTable().CreateDataReader()
            Return New VistaDBDataReader(inner, b.Affected, If((behavior And CommandBehavior.CloseConnection) <> 0, mConn, Nothing))
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        ''' <summary>Runs the text (or the stored procedure) and fills the output parameters.</summary>
        Private Function Run(wantReader As Boolean) As TSql.Batch
            If mConn Is Nothing OrElse mConn.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim b As New TSql.Batch(mConn, wantReader)
            Try
                If CommandType = CommandType.StoredProcedure Then
                    b.RunProcedure(mText.Trim().Trim("["c, "]"c), mParams)
                Else
                    For Each p As VistaDBParameter In mParams.List
                        b.Vars(TSql.VarKey(p.ParameterName)) = p.DbValue()
                    Next
                    b.RunText(mText)
                End If
            Catch ex As SqliteException
                Throw TSql.Wrap(ex)
            End Try
            For Each p As VistaDBParameter In mParams.List
                If p.Direction <> ParameterDirection.Input AndAlso b.Vars.ContainsKey(TSql.VarKey(p.ParameterName)) Then
                    p.Value = b.Vars(TSql.VarKey(p.ParameterName))
                End If
            Next
            Return b
        End Function
    End Class

    ''' <summary>Reads rows; a number can be read as a string and a numeric string as a number.</summary>
    Public Class VistaDBDataReader
        Inherits DbDataReader

        Private ReadOnly mInner As DbDataReader
        Private ReadOnly mAffected As Integer
        Private ReadOnly mCloseConn As VistaDBConnection

        Friend Sub New(inner As DbDataReader, affected As Integer, closeConn As VistaDBConnection)
            mInner = inner
            mAffected = affected
            mCloseConn = closeConn
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mInner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mInner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mInner.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Sub Close()
            mInner.Close()
            If mCloseConn IsNot Nothing Then mCloseConn.Close()
        End Sub

        Public Overrides Function Read() As Boolean
            Return mInner.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return mInner.NextResult()
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return mInner.GetSchemaTable()
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return mInner.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Return mInner.GetValues(values)
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return mInner.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return mInner.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return mInner.GetOrdinal(name)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return mInner.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return mInner.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            Dim v As Object = GetValue(ordinal)
            If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss")
            Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Dim v As Object = GetValue(ordinal)
            If TypeOf v Is String AndAlso IsNumeric(v) Then Return CDbl(v) <> 0
            Return Convert.ToBoolean(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return GetString(ordinal)(0)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Dim v As Object = GetValue(ordinal)
            If TypeOf v Is String Then Return Date.Parse(CStr(v), Globalization.CultureInfo.InvariantCulture)
            Return Convert.ToDateTime(v, Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return New Guid(GetString(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return mInner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return mInner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
    End Class

    Public Class VistaDBDataAdapter
        Inherits DbDataAdapter

        Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As VistaDBCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, connection As VistaDBConnection)
            Me.SelectCommand = New VistaDBCommand(selectCommandText, connection)
        End Sub

        Public Shadows Property SelectCommand As VistaDBCommand
            Get
                Return CType(MyBase.SelectCommand, VistaDBCommand)
            End Get
            Set(value As VistaDBCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As VistaDBCommand
            Get
                Return CType(MyBase.InsertCommand, VistaDBCommand)
            End Get
            Set(value As VistaDBCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As VistaDBCommand
            Get
                Return CType(MyBase.UpdateCommand, VistaDBCommand)
            End Get
            Set(value As VistaDBCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As VistaDBCommand
            Get
                Return CType(MyBase.DeleteCommand, VistaDBCommand)
            End Get
            Set(value As VistaDBCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub
    End Class

    ''' <summary>Makes the insert, update and delete commands of an adapter from its select.</summary>
    Public Class VistaDBCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New(adapter As VistaDBDataAdapter)
            QuotePrefix = "["
            QuoteSuffix = "]"
            DataAdapter = adapter
        End Sub

        ''' <summary>
        ''' The body is empty in this stub, so parameters the builder makes keep the default
        ''' NVarChar type, and DbValue passes their values through unchanged. ADO.NET command
        ''' builders use this hook to set each parameter's provider type from the schema row of its
        ''' column.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "@p" & parameterOrdinal
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            Dim a As VistaDBDataAdapter = CType(adapter, VistaDBDataAdapter)
            If a Is DataAdapter Then
                AddHandler a.RowUpdating, AddressOf OnRowUpdating
            Else
                RemoveHandler a.RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(sender As Object, e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

End Namespace
