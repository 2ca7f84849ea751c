' Stand-in for the VistaDB 5 library, which can't be had here: its enums and exception types,
' written from the way the program's code uses them. The work is done with SQLite through
' Mono.Data.Sqlite (see Provider.vb, TSql.vb and DDA.vb).
Namespace VistaDB

    ''' <summary>Column and parameter types. The numbers follow the values the code passes as
    ''' plain integers (10 for Int, 1 for Char); String and Character are aliases.</summary>
    Public Enum VistaDBType
        [Char] = 1
        NChar = 2
        NVarChar = 4
        Text = 5
        NText = 6
        SmallInt = 9
        Int = 10
        BigInt = 11
        Real = 12
        Bit = 17
        DateTime = 19
        Image = 20
        VarBinary = 21
        [String] = NVarChar
        Character = [Char]
    End Enum

    Public Enum VistaDBDatabaseOpenMode
        ExclusiveReadWrite
        ExclusiveReadOnly
        NonexclusiveReadWrite
        NonexclusiveReadOnly
        SharedReadOnly
    End Enum

End Namespace

Namespace VistaDB.Diagnostic

    ''' <summary>Any error from the database; wraps the SQLite error that caused it.</summary>
    Public Class VistaDBException
        Inherits System.Data.Common.DbException

        Private ReadOnly mErrorId As Integer

        Public Sub New(message As String, errorId As Integer, inner As Exception)
            MyBase.New(message, inner)
            mErrorId = errorId
        End Sub

        Public ReadOnly Property ErrorId As Integer
            Get
                Return mErrorId
            End Get
        End Property
    End Class

    ''' <summary>An error raised while running SQL.</summary>
    Public Class VistaDBSQLException
        Inherits VistaDBException

        Public Sub New(message As String, errorId As Integer, inner As Exception)
            MyBase.New(message, errorId, inner)
        End Sub
    End Class

End Namespace
