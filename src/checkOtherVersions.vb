''' <summary>
''' Looks for a database left by an older or related edition. Each edition's path comes from the
''' current user's registry, falling back to a default under My Documents, and counts only when the
''' file exists with a Pics folder beside it. The first match sets gbOtherExists and gOtherDBPath,
''' and the lite edition, checked first, also sets PMLiteExists. oldEditionImport reads
''' gOtherDBPath, so checkOtherPMs must run before it.
''' </summary>
Module checkOtherVersions
    Public gbOtherExists As Boolean = False
    Private PM4reg As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa 4"
    Private KMreg As String = "HKEY_CURRENT_USER\SOFTWARE\DigiSheetMusic (Worship)"
    Private SHreg As String = "HKEY_CURRENT_USER\Software\QuadeLix Digi-Songbook"
    Private PMLreg As String = "HKEY_CURRENT_USER\SOFTWARE\VeldaRa Lite"
    Public PMLiteExists As Boolean = False
    Public gOtherDBPath As String = ""
    Public Sub checkOtherPMs()
        ' Reset first so a repeat call does not keep an earlier result.
        gbOtherExists = False
        PMLiteExists = False
        checkexists(PMLreg, "\Evsator Software\VeldaRa4\PMLjubaldb.vdb4")
        If gbOtherExists Then
            PMLiteExists = True
            Exit Sub
        End If
        Dim strPass As String
        ' GetValue gives Nothing when the key itself is missing; the default only covers a missing
        ' value.
        If My.Computer.Registry.GetValue(PM4reg, "PassKey", "0") Is Nothing Then
            strPass = "0"
        Else
            strPass = My.Computer.Registry.GetValue(PM4reg, "PassKey", "0").ToString()
            strPass = Mid(strPass, 1, 1)
        End If
        ' Only the first character counts; a missing key or a leading 0 skips this edition.
        If strPass <> "0" Then
            checkexists(PM4reg, "\Evsator Software\VeldaRa4\PM4jubaldb.vdb4")
        End If
        ' Later editions are tried only while nothing is found, so the earliest match wins.
        If gbOtherExists = False Then
            checkexists(KMreg, "\SolvoFen\Worship Edition\KMjubaldb.vdb4")
        End If
        If gbOtherExists = False Then
            checkexists(SHreg, "\QuadeLix\Digi-Songbook 2011\SHjubaldb.vdb4")
        End If

    End Sub
    Private Sub checkexists(strKey As String, strdefPath As String)
        Dim V4Path As String
        Dim tmpdBase As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If My.Computer.Registry.GetValue(strKey, "dBase", tmpdBase & strdefPath) Is Nothing Then
            V4Path = tmpdBase & strdefPath
        Else
            V4Path = My.Computer.Registry.GetValue(strKey, "dBase", tmpdBase & strdefPath).ToString()
        End If
        If My.Computer.FileSystem.FileExists(V4Path) Then
            tmpdBase = My.Computer.FileSystem.GetFileInfo(V4Path).DirectoryName
            ' Without a Pics folder the database is ignored and the flags stay unchanged.
            If My.Computer.FileSystem.DirectoryExists(tmpdBase & "\Pics") Then
                gbOtherExists = True
                gOtherDBPath = V4Path
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the older edition's database as importcon and prepares the import of all its songs.
    ''' </summary>
    Public Function oldEditionImport() As ProcessImport
        importcon = New dbConClass
        importcon.curDBase = gOtherDBPath
        Dim frm As New ProcessImport
        frm.dsI = New DataSet
        frm.frmCaller = "OldEdition"
        ' The connection closes at End Using; the filled rows stay in frm.dsI, ordered by title.
        Using con As New VistaDB.Provider.VistaDBConnection(importcon.curConString)
            Dim da As New VistaDB.Provider.VistaDBDataAdapter("Select SongID, DefaultTitle, MaintDate, CreateDate, songGUID from Songs order by DefaultTitle", con)
            da.Fill(frm.dsI, "Songs")
        End Using
        Return frm
    End Function
End Module
