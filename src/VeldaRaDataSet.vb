Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports VistaDB.Provider

''' <summary>
''' DataSet behind the management screens (categories, libraries, authors). It holds the five
''' tables the forms bind to by name: Topics, TopicSongs, allAuthors, SongBook and SBSongs. Each
''' table is filled by its adapter in VeldaRaDataSetTableAdapters.
''' </summary>
<DesignerCategory("code"), ToolboxItem(True)>
Public Class VeldaRaDataSet
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "VeldaRaDataSet"
        Me.Tables.Add(New TopicsDataTable())
        Me.Tables.Add(New TopicSongsDataTable())
        Me.Tables.Add(New allAuthorsDataTable())
        Me.Tables.Add(New SongBookDataTable())
        Me.Tables.Add(New SBSongsDataTable())
    End Sub

    Public ReadOnly Property Topics As TopicsDataTable
        Get
            Return CType(Me.Tables("Topics"), TopicsDataTable)
        End Get
    End Property

    Public ReadOnly Property TopicSongs As TopicSongsDataTable
        Get
            Return CType(Me.Tables("TopicSongs"), TopicSongsDataTable)
        End Get
    End Property

    Public ReadOnly Property allAuthors As allAuthorsDataTable
        Get
            Return CType(Me.Tables("allAuthors"), allAuthorsDataTable)
        End Get
    End Property

    Public ReadOnly Property SongBook As SongBookDataTable
        Get
            Return CType(Me.Tables("SongBook"), SongBookDataTable)
        End Get
    End Property

    Public ReadOnly Property SBSongs As SBSongsDataTable
        Get
            Return CType(Me.Tables("SBSongs"), SBSongsDataTable)
        End Get
    End Property

    ''' <summary>
    ''' Categories: one row per topic.
    ''' </summary>
    Public Class TopicsDataTable
        Inherits DataTable
        Public Sub New()
            MyBase.New("Topics")
            Me.Columns.Add("TopicID", GetType(Integer))
            Me.Columns.Add("Topic", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' The songs linked to one category.
    ''' </summary>
    Public Class TopicSongsDataTable
        Inherits DataTable
        Public Sub New()
            MyBase.New("TopicSongs")
            Me.Columns.Add("SongID", GetType(Integer))
            Me.Columns.Add("DefaultTitle", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' Rows of the AllAuthors view, listed by AuthorName.
    ''' </summary>
    Public Class allAuthorsDataTable
        Inherits DataTable
        Public Sub New()
            MyBase.New("allAuthors")
            Me.Columns.Add("AuthorID", GetType(Integer))
            Me.Columns.Add("AuthorName", GetType(String))
            Me.Columns.Add("Forename", GetType(String))
            Me.Columns.Add("Surname", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' Libraries. FillBy loads one row per distinct BookName; SongID and SongNo stay empty then.
    ''' </summary>
    Public Class SongBookDataTable
        Inherits DataTable
        Public Sub New()
            MyBase.New("SongBook")
            Me.Columns.Add("SongID", GetType(Integer))
            Me.Columns.Add("SongNo", GetType(String))
            Me.Columns.Add("BookName", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' The songs in one library.
    ''' </summary>
    Public Class SBSongsDataTable
        Inherits DataTable
        Public Sub New()
            MyBase.New("SBSongs")
            Me.Columns.Add("SongID", GetType(Integer))
            Me.Columns.Add("Title", GetType(String))
        End Sub
    End Class
End Class

Namespace VeldaRaDataSetTableAdapters

    ''' <summary>
    ''' What the adapters below share: the connection (the default one from the settings when none
    ''' is set), ClearBeforeFill, and running a command on a connection that may be closed, or
    ''' even disposed by the form's Using block, since the forms set it inside one and use it later.
    ''' </summary>
    <DesignerCategory("code")>
    Public MustInherit Class VeldaRaTableAdapterBase
        Inherits Component

        Private _connection As VistaDBConnection
        Private _clearBeforeFill As Boolean = True

        Public Property Connection As VistaDBConnection
            Get
                If _connection Is Nothing Then
                    _connection = New VistaDBConnection(My.MySettings.Default.ConnectionString)
                End If
                Return _connection
            End Get
            Set(value As VistaDBConnection)
                _connection = value
            End Set
        End Property

        Public Property ClearBeforeFill As Boolean
            Get
                Return _clearBeforeFill
            End Get
            Set(value As Boolean)
                _clearBeforeFill = value
            End Set
        End Property

        Protected Function NewCommand(ByVal sql As String) As VistaDBCommand
            Dim cmd As New VistaDBCommand()
            cmd.Connection = Me.Connection
            cmd.CommandType = CommandType.Text
            cmd.CommandText = sql
            Return cmd
        End Function

        ''' <summary>
        ''' A parameter bound to a column of the table, for the commands Update runs.
        ''' </summary>
        Protected Sub AddSourceParameter(ByVal cmd As VistaDBCommand, ByVal name As String, ByVal column As String, ByVal version As DataRowVersion)
            Dim p As DbParameter = cmd.CreateParameter()
            p.ParameterName = name
            p.Direction = ParameterDirection.Input
            p.SourceColumn = column
            p.SourceVersion = version
            cmd.Parameters.Add(p)
        End Sub

        ''' <summary>
        ''' Fills the table from a SELECT; the adapter opens and closes the connection itself.
        ''' </summary>
        Protected Function FillTable(ByVal dataTable As DataTable, ByVal cmd As VistaDBCommand) As Integer
            If Me.ClearBeforeFill Then dataTable.Clear()
            Dim da As New VistaDBDataAdapter()
            da.SelectCommand = cmd
            Return da.Fill(dataTable)
        End Function

        Protected Function ExecuteCommand(ByVal cmd As VistaDBCommand) As Integer
            Dim wasClosed As Boolean = (cmd.Connection.State <> ConnectionState.Open)
            If wasClosed Then cmd.Connection.Open()
            Try
                Return cmd.ExecuteNonQuery()
            Finally
                If wasClosed Then cmd.Connection.Close()
            End Try
        End Function
    End Class

    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class TopicsTableAdapter
        Inherits VeldaRaTableAdapterBase

        Public Function Fill(ByVal dataTable As VeldaRaDataSet.TopicsDataTable) As Integer
            Return FillTable(dataTable, NewCommand("SELECT TopicID, Topic FROM Topics ORDER BY Topic"))
        End Function

        Public Function Insert(ByVal Topic As String) As Integer
            Dim cmd As VistaDBCommand = NewCommand("INSERT INTO Topics (Topic) VALUES (@Topic)")
            cmd.Parameters.AddWithValue("@Topic", If(Topic Is Nothing, CObj(DBNull.Value), Topic))
            Return ExecuteCommand(cmd)
        End Function

        ''' <summary>
        ''' Writes the table's added, changed and deleted rows back to Topics.
        ''' </summary>
        Public Function Update(ByVal dataTable As VeldaRaDataSet.TopicsDataTable) As Integer
            Dim da As New VistaDBDataAdapter()
            da.InsertCommand = NewCommand("INSERT INTO Topics (Topic) VALUES (@Topic)")
            AddSourceParameter(da.InsertCommand, "@Topic", "Topic", DataRowVersion.Current)
            da.UpdateCommand = NewCommand("UPDATE Topics SET Topic = @Topic WHERE TopicID = @Original_TopicID")
            AddSourceParameter(da.UpdateCommand, "@Topic", "Topic", DataRowVersion.Current)
            AddSourceParameter(da.UpdateCommand, "@Original_TopicID", "TopicID", DataRowVersion.Original)
            da.DeleteCommand = NewCommand("DELETE FROM Topics WHERE TopicID = @Original_TopicID")
            AddSourceParameter(da.DeleteCommand, "@Original_TopicID", "TopicID", DataRowVersion.Original)
            Return da.Update(dataTable)
        End Function
    End Class

    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class TopicSongsTableAdapter
        Inherits VeldaRaTableAdapterBase

        Public Function Fill(ByVal dataTable As VeldaRaDataSet.TopicSongsDataTable, ByVal TopicID As Integer) As Integer
            Dim cmd As VistaDBCommand = NewCommand("SELECT DISTINCT Songs.SongID, Songs.DefaultTitle FROM Songs INNER JOIN TopicLink ON TopicLink.SongID = Songs.SongID WHERE TopicLink.TopicID = @TopicID ORDER BY Songs.DefaultTitle")
            cmd.Parameters.AddWithValue("@TopicID", TopicID)
            Return FillTable(dataTable, cmd)
        End Function
    End Class

    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class allAuthorsTableAdapter
        Inherits VeldaRaTableAdapterBase

        Public Function Fill(ByVal dataTable As VeldaRaDataSet.allAuthorsDataTable) As Integer
            Return FillTable(dataTable, NewCommand("SELECT AuthorID, AuthorName, Forename, Surname FROM AllAuthors ORDER BY AuthorName"))
        End Function
    End Class

    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class SongBookTableAdapter
        Inherits VeldaRaTableAdapterBase

        ''' <summary>
        ''' One row per library name; a name must appear once, as the forms look libraries up by it.
        ''' </summary>
        Public Function FillBy(ByVal dataTable As VeldaRaDataSet.SongBookDataTable) As Integer
            Return FillTable(dataTable, NewCommand("SELECT DISTINCT RTRIM(BookName) AS BookName FROM SongBook ORDER BY BookName"))
        End Function

        Public Function Insert(ByVal SongID As Integer, ByVal SongNo As String, ByVal BookName As String) As Integer
            Dim cmd As VistaDBCommand = NewCommand("INSERT INTO SongBook (SongID, SongNo, BookName) VALUES (@SongID, @SongNo, @BookName)")
            cmd.Parameters.AddWithValue("@SongID", SongID)
            cmd.Parameters.AddWithValue("@SongNo", If(SongNo Is Nothing, "", SongNo))
            cmd.Parameters.AddWithValue("@BookName", If(BookName Is Nothing, CObj(DBNull.Value), BookName))
            Return ExecuteCommand(cmd)
        End Function
    End Class

    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class SBSongsTableAdapter
        Inherits VeldaRaTableAdapterBase

        Public Function Fill(ByVal dataTable As VeldaRaDataSet.SBSongsDataTable, ByVal BookName As String) As Integer
            Dim cmd As VistaDBCommand = NewCommand("SELECT DISTINCT Songs.SongID, Songs.DefaultTitle AS Title FROM Songs INNER JOIN SongBook ON SongBook.SongID = Songs.SongID WHERE SongBook.BookName = @BookName ORDER BY Songs.DefaultTitle")
            cmd.Parameters.AddWithValue("@BookName", If(BookName Is Nothing, CObj(DBNull.Value), BookName))
            Return FillTable(dataTable, cmd)
        End Function
    End Class

    ''' <summary>
    ''' Holds the adapters the designers hand it. Nothing calls an update through it; the Author,
    ''' Playlists and PlaylistDetails slots are only ever set to Nothing.
    ''' </summary>
    <DesignerCategory("code"), ToolboxItem(True)>
    Public Class TableAdapterManager
        Inherits Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
        End Enum

        Public Property UpdateOrder As UpdateOrderOption
        Public Property BackupDataSetBeforeUpdate As Boolean
        Public Property TopicsTableAdapter As TopicsTableAdapter
        Public Property SongBookTableAdapter As SongBookTableAdapter
        Public Property SBSongsTableAdapter As SBSongsTableAdapter
        Public Property AuthorTableAdapter As Component
        Public Property PlaylistsTableAdapter As Component
        Public Property PlaylistDetailsTableAdapter As Component
    End Class
End Namespace
