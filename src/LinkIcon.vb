Public Class LinkIcon
    Private pIconId As Integer
    Private pLinkIcon As Byte()
    Private piconGUID As String
    Private pCanAssign As Boolean
    Private pDefaultName As String
    Private pDefaultURL As String
    Private pLinkID As Integer
    Private pLinkURL As String
    Private pLinkName As String
    Private pcanEditSongLink As Boolean
    Private pisSongLink As Boolean
    Public Property isSongLink As Boolean
        Get
            Return pisSongLink
        End Get
        Set(value As Boolean)
            pisSongLink = value
        End Set
    End Property
    Public Property canEditSongLink As Boolean
        Get
            Return pcanEditSongLink
        End Get
        Set(value As Boolean)
            pcanEditSongLink = value
        End Set
    End Property

    Public Property LinkName As String
        Get
            Return pLinkName
        End Get
        Set(value As String)
            pLinkName = value
        End Set
    End Property

    Public Property LinkURL As String
        Get
            Return pLinkURL
        End Get
        Set(value As String)
            pLinkURL = value
        End Set
    End Property


    Public Property LinkID As Integer
        Get
            Return pLinkID
        End Get
        Set(value As Integer)
            pLinkID = value
        End Set
    End Property

    Public Property DefaultName As String
        Get
            Return pDefaultName
        End Get
        Set(value As String)
            pDefaultName = value
        End Set
    End Property

    Public Property DefaultURL As String
        Get
            Return pDefaultURL
        End Get
        Set(value As String)
            pDefaultURL = value
        End Set
    End Property

    Public Property iconID As Integer
        Get
            Return pIconId
        End Get
        Set(value As Integer)
            pIconId = value
        End Set
    End Property

    Public Property al As Byte()
        Get
            Return pLinkIcon
        End Get
        Set(value As Byte())
            pLinkIcon = value
        End Set
    End Property

    Public Property iconGUID As String
        Get
            Return piconGUID
        End Get
        Set(value As String)
            piconGUID = value
        End Set
    End Property


    Public Property canAssignIcon As Boolean
        Get
            Return pCanAssign
        End Get
        Set(value As Boolean)
            pCanAssign = value
        End Set
    End Property

    ''' <summary>
    ''' Runs sp_LinkIcons with every icon field and reports whether the action took effect, judged
    ''' by the affected-row count. Opening the connection is outside the Try, so a connection
    ''' failure reaches the caller as an exception. Any failure during execution returns False
    ''' instead.
    ''' </summary>
    Public Function spLinkIconUpdated(strCommand As String) As Boolean
        Dim iSaved As Boolean = False
        Using connection As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            Dim cmd As New VistaDB.Provider.VistaDBCommand
            Dim rtn As Integer = 0
            connection.Open()
            Try
                With cmd
                    .Connection = connection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "sp_LinkIcons"
                    .Parameters.Clear()
                    .Parameters.Add("@pvchAction", VistaDB.VistaDBType.NVarChar).Value = strCommand
                    .Parameters.Add("@iconID", VistaDB.VistaDBType.Int).Value = pIconId
                    .Parameters.Add("@LinkIcon", VistaDB.VistaDBType.Image).Value = al
                    .Parameters.Add("@iconGUID", VistaDB.VistaDBType.NVarChar).Value = piconGUID
                    .Parameters.Add("@name", VistaDB.VistaDBType.NVarChar).Value = pDefaultName
                    .Parameters.Add("@url", VistaDB.VistaDBType.NVarChar).Value = pDefaultURL
                    .Parameters.Add("@CanAssign", VistaDB.VistaDBType.Bit).Value = pCanAssign
                    ' The output parameter is added for every action, but its value is read only
                    ' after an insert.
                    .Parameters.Add("@IDENTITY", VistaDB.VistaDBType.Int)
                    .Parameters("@IDENTITY").Direction = ParameterDirection.Output

                    ' ExecuteNonQuery returns the number of affected rows, and the cases below
                    ' read that count differently per action.
                    rtn = .ExecuteNonQuery()

                    Select Case strCommand
                        ' An insert counts only when exactly one row was added, and only then is
                        ' the generated id copied into pIconId.
                        Case "insert"
                            If rtn = 1 Then
                                iSaved = True
                                pIconId = .Parameters("@Identity").Value
                            End If
                        ' Updates must touch exactly one row, so updating an id that matches
                        ' nothing (0 rows) returns False.
                        Case "updateicon", "update"
                            If rtn = 1 Then
                                iSaved = True
                            End If
                        ' Any other action succeeds on a non-negative count, so a delete that
                        ' matched nothing (0 rows) still returns True.
                        Case Else
                            If rtn >= 0 Then
                                iSaved = True
                            End If
                    End Select
                End With
            Catch ex As Exception
                iSaved = False
            End Try
            connection.Close()
        End Using
        Return iSaved
    End Function

    Public Function spSongLinkUpdated(strCommand As String, intID As Integer) As Boolean
        Dim iSaved As Boolean = False
        Using connection As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            Dim cmd As New VistaDB.Provider.VistaDBCommand
            Dim rtn As Integer = 0
            connection.Open()
            Try
                With cmd
                    .Connection = connection
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "sp_SongLinks"
                    .Parameters.Clear()
                    .Parameters.Add("@pvchAction", VistaDB.VistaDBType.NVarChar).Value = strCommand
                    .Parameters.Add("@LinkID", VistaDB.VistaDBType.Int).Value = pLinkID
                    .Parameters.Add("@SongID", VistaDB.VistaDBType.Int).Value = intID
                    .Parameters.Add("@iconID", VistaDB.VistaDBType.Int).Value = pIconId
                    .Parameters.Add("@LinkName", VistaDB.VistaDBType.NVarChar).Value = pLinkName
                    .Parameters.Add("@LinkURL", VistaDB.VistaDBType.NVarChar).Value = pLinkURL
                    .Parameters.Add("@CanEdit", VistaDB.VistaDBType.Bit).Value = pcanEditSongLink
                    .Parameters.Add("@IDENTITY", VistaDB.VistaDBType.Int)
                    .Parameters("@IDENTITY").Direction = ParameterDirection.Output

                    rtn = .ExecuteNonQuery()

                    Select Case strCommand
                        Case "insert"
                            If rtn = 1 Then
                                iSaved = True
                                ' The new link id replaces pLinkID, so later updates or deletes on
                                ' this object target the inserted row.
                                pLinkID = .Parameters("@Identity").Value
                            End If
                        ' A delete must remove exactly one row, while other actions pass on any
                        ' non-negative count; for example, an update of 0 rows returns True.
                        Case "delete"
                            If rtn = 1 Then
                                iSaved = True
                            End If
                        Case Else
                            If rtn >= 0 Then
                                iSaved = True
                            End If
                    End Select
                End With
            Catch ex As Exception
                iSaved = False
            End Try
            connection.Close()
        End Using
        Return iSaved
    End Function

End Class
