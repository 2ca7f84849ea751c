''' <summary>
''' Holds the logged-in user's globals and filter state, plus helpers for DataGridViews.
''' SearchGridValue moves the current cell to the next visible row whose column contains a search
''' text, wrapping past the end. CompareGrids finds the row in a second grid that matches a row of
''' the first grid by a column value. It compares their MaintDate values and puts status images,
''' tagged with the img constants, into each grid's "Image" cell. During its scan it calls
''' checkVisible on each second-grid row it visits, which shows or hides the row according to the
''' Tag of that image.
''' </summary>
Module mdlBox

    Public gUserID As Integer
    Public gUserName As String

    ''' <summary>
    ''' Set by the login dialog on success and read back to prefill its password field.
    ''' </summary>
    Public gPassword As String = ""
    Public gUserEmail As String = ""
    Public gUserType As String
    Public gAllowedStorage As Long = 0
    Public gActualStorage As Long = 0

    Public gRefreshSongs As Boolean = False
    Public gRefreshPLs As Boolean = False

    ''' <summary>
    ''' These strings are put on the status images in CompareGrids, and checkVisible compares an
    ''' image's Tag against them.
    ''' </summary>
    Public Const imgLocal As String = "local"
    Public Const imgSync As String = "sync"
    Public Const imgNewer As String = "newer"
    Public Const imgOlder As String = "older"

    Public intBoxFilter As Integer = 0
    Public intPCFilter As Integer = 0

    ''' <summary>
    ''' The search starts at the first visible row after the current one, or at the first visible
    ''' row when there is no current row. It runs forward to the end and then wraps from row 0.
    ''' Matching is a case-insensitive substring test on trimmed text. Example: with 5 rows and
    ''' current row 4, the start is 5, which is at least 5, so it wraps to 0.
    ''' </summary>
    Public Function SearchGridValue(ByVal dtg As DataGridView, ByVal ColumnName As String,
          ByVal ValueToSearch As String) As Boolean
        Dim SearchFound As Boolean = False
        ' The search text is trimmed and lowercased once. An empty text is contained in every
        ' string, so it matches the next visible row.
        Dim ValueToSearchLen As String = ValueToSearch.Trim.ToLower

        Dim RowIndex As Integer = -1

        Try

            If dtg.CurrentRow IsNot Nothing Then
                RowIndex = dtg.CurrentRow.Index + 1
                If RowIndex >= dtg.RowCount Then
                    RowIndex = 0
                End If

                For i = RowIndex To dtg.RowCount - 1
                    If dtg.Rows(i).Visible Then
                        RowIndex = i
                        Exit For
                    End If
                Next
                ' If no later row is visible, the search falls back to starting from the current
                ' row.
                If Not dtg.Rows(RowIndex).Visible Then
                    RowIndex = dtg.CurrentRow.Index
                End If
            Else
                For i = 0 To dtg.RowCount - 1
                    If dtg.Rows(i).Visible Then
                        RowIndex = i
                        Exit For
                    End If
                Next
            End If

            ' Reached when there is no current row and every row is hidden.
            If RowIndex < 0 Then
                Return False
            End If

            For i = RowIndex To dtg.RowCount - 1
                If dtg.Rows(i).Visible Then
                    If dtg.Rows(i).Cells(ColumnName).Value.ToString.Trim.ToLower.Contains(ValueToSearchLen) Then
                        Dim r As DataGridViewCell = dtg.Rows(i).Cells(ColumnName)
                        dtg.CurrentCell = r
                        SearchFound = True
                    End If
                    If SearchFound Then
                        Exit For
                    End If
                End If
            Next

            If Not SearchFound Then
                ' The wrap pass runs through RowIndex inclusive, so an earlier row or the current
                ' row can be found again when it is the only match.
                For i = 0 To RowIndex
                    If dtg.Rows(i).Visible Then
                        If dtg.Rows(i).Cells(ColumnName).Value.ToString.Trim.ToLower.Contains(ValueToSearchLen) Then
                            dtg.CurrentCell = dtg.Rows(i).Cells(ColumnName)
                            SearchFound = True
                        End If
                        If SearchFound Then
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' A cell with a Nothing value, or an unknown column name, throws here and is reported.
            ' SearchFound then keeps the value it had at that point.
            ShowMessageBox(ex.Message, "Error", "OK", "")
        End Try

        Return SearchFound
    End Function

    ''' <summary>
    ''' Abort callback required by GetThumbnailImage; returning False never aborts.
    ''' </summary>
    Private Function noImage() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Scans dtg2 from the top for the first row whose trimmed ColumnName value equals the dtg1
    ''' row's value, sets both rows' status images, and stops. Every dtg2 row scanned up to and
    ''' including the match goes through checkVisible, and later rows are untouched. With no match,
    ''' the dtg1 row gets the local image.
    ''' </summary>
    Public Sub CompareGrids(ByVal dtg1 As DataGridView, ByVal dtg1index As Integer, ByVal dtg2 As DataGridView, ByVal ColumnName As String, ByVal dtg2index As Integer)
        Dim bln As Boolean = False
        Dim str As String = dtg1.Rows(dtg1index).Cells(ColumnName).Value.ToString.Trim
        Dim img1, img2, img3, img4, img5, img6, img7 As Image
        Dim matched As Integer = -1

        ' Each grid gets its own Image objects, so the disposal loop below can tell by reference
        ' which images ended up in a cell.
        img1 = My.Resources.synced.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
        img2 = My.Resources.flagblue.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
        img3 = My.Resources.flagred.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
        img4 = My.Resources.synced.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
        img5 = My.Resources.flagblue.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
        img6 = My.Resources.flagred.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)

        img1.Tag = imgSync
        img4.Tag = imgSync
        img2.Tag = imgNewer
        img5.Tag = imgNewer
        img3.Tag = imgOlder
        img6.Tag = imgOlder

        img7 = My.Resources.bullet_star.GetThumbnailImage(32, 32, New Image.GetThumbnailImageAbort(AddressOf noImage), IntPtr.Zero)
        img7.Tag = imgLocal

        Try

            For i = 0 To dtg2.RowCount - 1
                If dtg2.Rows(i).Cells(ColumnName).Value.ToString.Trim = str Then
                    matched = i
                    ' A missing MaintDate counts as older than any date. If both are null, both
                    ' rows show synced. If only dtg2's is null, dtg1 shows newer and dtg2 shows
                    ' older, and the reverse holds when only dtg1's is null.
                    If dtg2.Rows(i).Cells("MaintDate").Value Is DBNull.Value Then
                        If dtg1.Rows(dtg1index).Cells("MaintDate").Value Is DBNull.Value Then
                            dtg2.Rows(i).Cells("Image").Value = img4
                            dtg1.Rows(dtg1index).Cells("Image").Value = img1
                        Else
                            dtg2.Rows(i).Cells("Image").Value = img6
                            dtg1.Rows(dtg1index).Cells("Image").Value = img2
                        End If
                    Else
                        If dtg1.Rows(dtg1index).Cells("MaintDate").Value Is DBNull.Value Then
                            dtg2.Rows(i).Cells("Image").Value = img5
                            dtg1.Rows(dtg1index).Cells("Image").Value = img3
                        Else
                            Dim dt1 As Date = CType(dtg1.Rows(dtg1index).Cells("MaintDate").Value, Date)
                            Dim dt2 As Date = CType(dtg2.Rows(i).Cells("MaintDate").Value, Date)

                            ' The round trip through the "MM/dd/yyyy HH:mm:ss" text drops
                            ' fractional seconds. For example, 10:15:30.400 and 10:15:30.900 both
                            ' become 10:15:30, compare as 0 and show as synced.
                            dt1 = DateTime.ParseExact(dt1.ToString("MM/dd/yyyy HH:mm:ss"),
                               "MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.CurrentCulture)
                            dt2 = DateTime.ParseExact(dt2.ToString("MM/dd/yyyy HH:mm:ss"),
                               "MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.CurrentCulture)

                            ' A negative result means dtg1 is earlier, so dtg1 gets the older flag
                            ' and dtg2 the newer one. A positive result is the reverse.
                            Select Case Date.Compare(dt1, dt2)
                                Case 0
                                    dtg2.Rows(i).Cells("Image").Value = img4
                                    dtg1.Rows(dtg1index).Cells("Image").Value = img1
                                Case Is < 0
                                    dtg2.Rows(i).Cells("Image").Value = img5
                                    dtg1.Rows(dtg1index).Cells("Image").Value = img3
                                Case Is > 0
                                    dtg2.Rows(i).Cells("Image").Value = img6
                                    dtg1.Rows(dtg1index).Cells("Image").Value = img2
                            End Select


                        End If
                    End If

                    bln = True
                End If

                ' Called after the images are set, so the matched row is filtered by its new tag.
                checkVisible(dtg2, i, dtg2index)

                If bln Then
                    Exit For
                End If
            Next

            If Not bln Then
                dtg1.Rows(dtg1index).Cells("Image").Value = img7
            End If

            ' Images not placed in a cell are released here.
            For Each img As Image In New Image() {img1, img2, img3, img4, img5, img6, img7}
                ' An image is kept if it is the current value of the dtg1 cell or of the matched
                ' dtg2 cell. When matched is -1, only the dtg1 cell counts.
                If img IsNot dtg1.Rows(dtg1index).Cells("Image").Value AndAlso
                   (matched < 0 OrElse img IsNot dtg2.Rows(matched).Cells("Image").Value) Then
                    img.Dispose()
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' An intIndex of 1, 2, 3 or 4 selects the local, sync, newer or older tag. A row stays visible
    ''' only when its image has that Tag, and any other index shows every row. Before a row is
    ''' hidden, the current cell is cleared if it sits on that row, because DataGridView refuses to
    ''' hide the current row. Any exception, such as a cell without an image, is swallowed and
    ''' leaves the row's visibility unchanged.
    ''' </summary>
    Public Sub checkVisible(ByVal dtg As DataGridView, ByVal i As Integer, ByVal intIndex As Integer)

        Try
            Select Case intIndex
                Case 1
                    If CType(dtg.Rows(i).Cells("Image").Value, Image).Tag = imgLocal Then
                        dtg.Rows(i).Visible = True
                    Else
                        If dtg.CurrentCell IsNot Nothing Then
                            If dtg.CurrentRow.Index = i Then
                                dtg.CurrentCell = Nothing
                            End If
                        End If

                        dtg.Rows(i).Visible = False
                    End If
                Case 2
                    If CType(dtg.Rows(i).Cells("Image").Value, Image).Tag = imgSync Then
                        dtg.Rows(i).Visible = True
                    Else
                        If dtg.CurrentCell IsNot Nothing Then
                            If dtg.CurrentRow.Index = i Then
                                dtg.CurrentCell = Nothing
                            End If
                        End If

                        dtg.Rows(i).Visible = False
                    End If
                Case 3
                    If CType(dtg.Rows(i).Cells("Image").Value, Image).Tag = imgNewer Then
                        dtg.Rows(i).Visible = True
                    Else
                        If dtg.CurrentCell IsNot Nothing Then
                            If dtg.CurrentRow.Index = i Then
                                dtg.CurrentCell = Nothing
                            End If
                        End If

                        dtg.Rows(i).Visible = False
                    End If
                Case 4
                    If CType(dtg.Rows(i).Cells("Image").Value, Image).Tag = imgOlder Then
                        dtg.Rows(i).Visible = True
                    Else
                        If dtg.CurrentCell IsNot Nothing Then
                            If dtg.CurrentRow.Index = i Then
                                dtg.CurrentCell = Nothing
                            End If
                        End If

                        dtg.Rows(i).Visible = False
                    End If
                Case Else
                    dtg.Rows(i).Visible = True
            End Select

        Catch ex As Exception

        End Try
    End Sub

End Module
