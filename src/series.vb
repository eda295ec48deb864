''' <summary>
''' Edits product series through a form that lists series and designs in paired list boxes.
''' lstSeries and lstDesigns show descriptions, and lstSeriesInd and lstDesignsInd hold the matching
''' ids at the same index. Choosing a series fills the grid with its combinations and marks the
''' designs linked to it; double-clicking a grid row opens a seriesData dialog and then reloads the
''' grid. cmdUpdate syncs designs_series with the current design selection, cmdNewSeries adds a
''' series, and Button1 deletes a series together with its series_data and designs_series rows.
''' Every query runs on the shared conn, which has to be set and open before the form loads.
''' </summary>
Public Class series
    ''' <summary>
    ''' Every query in this class uses this connection, and it is handed to the seriesData dialog,
    ''' but nothing here opens or closes it.
    ''' </summary>
    Public conn As SQLiteConnection

    Public Sub loadDesigns()
        'Αντιστοιχία κατασκευών με σειρά
        Dim sqlst As String
        Dim dbCmd As SQLiteCommand
        Dim dbdr As SQLiteDataReader

        dbCmd = conn.CreateCommand

        sqlst = "SELECT dsid, dsdescr, uf_val FROM designs ORDER BY DSID "

        dbCmd.CommandText = sqlst
        dbdr = dbCmd.ExecuteReader()
        ' Both lists are cleared and filled in the same loop, so index i in lstDesigns always has
        ' its dsid at index i in lstDesignsInd. uf_val is selected but never read.
        lstDesigns.Items.Clear()
        lstDesignsInd.Items.Clear()
        While dbdr.Read()
            lstDesigns.Items.Add(dbdr.Item(1))
            lstDesignsInd.Items.Add(dbdr.Item(0))
        End While
        dbdr.Close()
        dbCmd.Dispose()
    End Sub

    Public Sub loadSeries()
        'Αντιστοιχία κατασκευών με σειρά
        Dim sqlst As String
        Dim dbCmd As SQLiteCommand
        Dim dbdr As SQLiteDataReader

        sqlst = "select srid, srcode, srdescr from series "
        ' lstSeriesInd holds srid at the same index where lstSeries shows srdescr. There is no
        ' ORDER BY, so the order is whatever SQLite returns.
        lstSeries.Items.Clear()
        lstSeriesInd.Items.Clear()
        dbCmd = conn.CreateCommand
        dbCmd.CommandText = sqlst
        dbdr = dbCmd.ExecuteReader()

        While dbdr.Read()
            lstSeriesInd.Items.Add(dbdr.Item("srid"))
            lstSeries.Items.Add(dbdr.Item("srdescr"))
        End While
        dbdr.Close()
        dbCmd.Dispose()
    End Sub

    Public Sub loadSeriesDesigns(ByVal srid As Long)
        Dim dsid As Long
        Dim idx As Integer
        Dim sqlst As String
        Dim dbCmd As SQLiteCommand
        Dim dbdr As SQLiteDataReader

        sqlst = "select ds.rowid, d.dsid, d.dsdescr "
        sqlst &= "from designs_series ds, series sr, designs d "
        sqlst &= "where(sr.srid = ds.srid) "
        sqlst &= "and d.dsid = ds.dsid "
        sqlst &= "and sr.srid = " & srid & " "
        ' Clearing the selection first leaves unlinked designs unselected. Each dsid found for the
        ' series then selects its own index, which builds up a multi-item selection when
        ' lstDesigns allows more than one.
        lstDesigns.SelectedIndex = -1
        Try
            dbCmd = New SQLiteCommand(sqlst, conn)

            dbdr = dbCmd.ExecuteReader()

            While dbdr.Read()
                dsid = dbdr.Item("dsid")
                ' The id is found by a linear scan of lstDesignsInd for each returned row, so the
                ' cost is rows × designs.
                For idx = 0 To lstDesigns.Items.Count - 1
                    If lstDesignsInd.Items.Item(idx) = dsid Then
                        lstDesigns.SelectedIndex = idx
                    End If
                Next
            End While
            dbdr.Close()

            dbCmd.Dispose()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub loadSeriesData(ByVal srid As Long)
        Dim sqlst As String
        Dim dAdapter As SQLiteDataAdapter
        Dim dSet As DataSet

        ' The union adds a zeroed row for every combination, and the group by sums it with the
        ' series' own row. For example, a combination stored with rowid 5, uf 1.4 and width 900
        ' comes out as rid 5, uf 1.4, wd 900, while one missing from the series comes out as rid
        ' 0, uf 0, wd 0. A rid of 0 therefore marks a combination that has no series_data row yet.
        sqlst = "select cbid, sum(rid) rid, cbdescr, sum(uf) uf, sum(width) wd "
        sqlst &= "from ("
        sqlst &= "select c.cbid, sd.rowid rid, c.cbdescr,  sd.uf,  ifnull(sd.width,0) width   "
        sqlst &= "from series_data sd, combinations c where sd.cbid = c.cbid  "
        sqlst &= "and srid =" & srid

        sqlst &= " union "
        'Παίρνω επιπλέον και τις υπόλοιπες συνδυασμούς που δεν υπάρχουν στην επιλεγμένη σειρά
        sqlst &= "select c.cbid, 0 rid, c.cbdescr, 0.0 uf,  0.0 width "
        sqlst &= "from combinations c "

        sqlst &= ") "
        sqlst &= "group by cbid, cbdescr order by cbid "

        dAdapter = New SQLiteDataAdapter(sqlst, conn)
        dSet = New DataSet
        dAdapter.Fill(dSet)

        With DataGridView1
            .DataSource = dSet.Tables(0)

            ' cbid and rid are hidden but are still read by index 0 and 1 in the double-click
            ' handler, so the SELECT column order (cbid, rid, cbdescr, uf, wd) must stay as it is.
            .Columns(0).Visible = False
            .Columns(1).Visible = False

            .Columns(2).Width = 220

        End With

    End Sub

    Private Sub series_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call loadSeries()
        Call loadDesigns()

    End Sub

    Private Sub lstSeries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSeries.SelectedIndexChanged
        Dim srid As Long

        ' Clearing the list fires this with no selection.
        If lstSeries.SelectedIndex = -1 Then Exit Sub
        ' The srid comes from the parallel id list at the selected index. The grid is loaded
        ' before the design selection is marked.
        srid = lstSeriesInd.Items.Item(lstSeries.SelectedIndex)
        Call loadSeriesData(srid)
        Call loadSeriesDesigns(srid)

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Dim idx As Integer
        Dim srcform As seriesData = New seriesData

        ' Without a selected series there is no srid to pass to the dialog, and without a row no
        ' combination.
        If lstSeries.SelectedIndex = -1 Or DataGridView1.CurrentRow Is Nothing Then Exit Sub

        Dim srid As Long = lstSeriesInd.Items.Item(lstSeries.SelectedIndex)

        With DataGridView1
            ' The values are read from the current row by column index, matching the order of the
            ' loadSeriesData SELECT; rid is 0 for a combination not yet stored in this series.
            idx = .CurrentRow.Index
            srcform.cbid = .Item(0, idx).Value
            srcform.rid = .Item(1, idx).Value
            srcform.srid = srid
            srcform.cbDescr = .Item(2, idx).Value
            srcform.ufData = .Item(3, idx).Value
            srcform.wdData = .Item(4, idx).Value
            srcform.conn = conn
            srcform.ShowDialog()
        End With
        srcform.Dispose()
        ' The grid is reloaded after the modal dialog closes, so anything it changed for this
        ' series becomes visible.
        Call loadSeriesData(srid)
    End Sub

    Private Sub lblCBDescr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCBDescr.Click

    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim dScmd As SQLiteCommand
        Dim dScmd1 As SQLiteCommand
        Dim idx As Integer
        Dim sqlst As String
        Dim dbdr As SQLiteDataReader
        Dim msgBoxRes As Object
        Dim srsid As Long
        Dim dsid As Long
        Dim rowid As Long

        If lstSeries.SelectedIndex = -1 Then
            MsgBox("   Επιλέξτε πρώτα τη σειρά   ", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        idx = lstSeries.SelectedIndex
        srsid = lstSeriesInd.Items.Item(idx)
        msgBoxRes = MsgBox("Να γίνει η ενημέρωση της σειράς '" & lstSeries.Items.Item(idx) & "' με τις επιλεγμένες κατασκευές;   ", MsgBoxStyle.Question + MsgBoxStyle.YesNo)

        ' Any answer other than Yes leaves designs_series untouched.
        If msgBoxRes <> MsgBoxResult.Yes Then Exit Sub

        dScmd1 = New SQLiteCommand
        dScmd1.Connection = conn

        dScmd = New SQLiteCommand
        dScmd.Connection = conn

        'Έκαστη κατασκευή του lstDesigns
        For idx = 0 To lstDesigns.Items.Count - 1
            ' Each design in the list is checked against its stored link to this series, whether
            ' or not it is selected.
            dsid = lstDesignsInd.Items.Item(idx)
            'Ελέγχω αν η κατασκευή υπάρχει καταχωρημένη
            sqlst = "select rowid from designs_series where dsid = " & dsid & " and srid = " & srsid & " "
            ' The reset keeps a design with no link from inheriting the rowid found for the
            ' previous design.
            rowid = 0
            dScmd.CommandText = sqlst
            dbdr = dScmd.ExecuteReader()
            If dbdr.Read() Then
                rowid = dbdr.Item("rowid")
            End If
            dbdr.Close()

            ' When there is no link and the design is selected, a row is inserted; when a link
            ' exists and the design is unselected, it is deleted; in every other case nothing
            ' changes. For example, selecting dsid 3 with no existing row inserts (3, srsid).
            Select Case rowid
                Case 0
                    'Ανεύρεση
                    If lstDesigns.GetSelected(idx) Then
                        'Προσθήκη
                        sqlst = "insert into designs_series (dsid, srid) values (" & dsid & "," & srsid & ") "
                        dScmd1.CommandText = sqlst
                        dScmd1.ExecuteNonQuery()

                    End If
                Case Else
                    'Υπάρχουν
                    If Not lstDesigns.GetSelected(idx) Then
                        'Διαγράφω
                        sqlst = "delete from designs_series where rowid = " & rowid & " "
                        dScmd1.CommandText = sqlst
                        dScmd1.ExecuteNonQuery()

                    End If
            End Select

        Next

        dScmd.Dispose()
    End Sub

    Private Sub cmdNewSeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewSeries.Click
        Dim newSeries As String
        Dim sqlst As String
        Dim dScmd As SQLiteCommand
        Dim dScmd1 As SQLiteCommand
        Dim dbdr As SQLiteDataReader
        Dim dbdr1 As SQLiteDataReader
        Dim srid As Long

        newSeries = InputBox("Ονομασία νέας σειράς", "Νέα σειρά")

        ' An empty string, which InputBox also returns on Cancel, ends the handler without any
        ' query.
        If newSeries = "" Then Exit Sub

        'Έλεγχος αν η νέα σειρά υπάρχει ήδη
        sqlst = "select srid from series where srdescr = @srdescr"
        dScmd1 = conn.CreateCommand
        dScmd1.CommandText = sqlst
        dScmd1.Parameters.AddWithValue("@srdescr", newSeries)
        dbdr = dScmd1.ExecuteReader

        If dbdr.Read Then
            srid = dbdr.Item("srid")
        End If
        dbdr.Close()
        dScmd1.Dispose()
        ' srid starts at 0, so a nonzero value means the description already exists. New ids start
        ' at 1, so a stored srid is never 0.
        If srid <> 0 Then
            MsgBox("H σειρα΄'" & newSeries & "' είναι ήδη καταχωρημένη!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        dScmd = New SQLiteCommand
        'Εύρεση επόμενης νέας σειράς
        sqlst = "select ifnull(max(srid), 0) + 1 as smax from series "
        dScmd.Connection = conn
        dScmd.CommandText = sqlst
        dbdr1 = dScmd.ExecuteReader()

        If dbdr1.Read Then
            srid = dbdr1.Item("smax")
        End If
        dbdr1.Close()

        ' The same entered text is stored as code, description and GB description through the
        ' single @srdescr parameter.
        sqlst = "insert into series (srid, srcode, srdescr, srdescrGB) values (" & srid & ",@srdescr,@srdescr,@srdescr)"

        dScmd.CommandText = sqlst
        dScmd.Parameters.AddWithValue("@srdescr", newSeries)
        dScmd.ExecuteNonQuery()

        ' Reloading the list makes the new series appear and selectable.
        Call loadSeries()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim srid As Long
        Dim srDescr As String
        Dim msgBoxRes As Object
        If lstSeries.SelectedIndex = -1 Then
            MsgBox("Δεν έχετε επιλέξει σειρά", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim dScmd As SQLiteCommand
        Dim sqlst As String

        srDescr = lstSeries.SelectedItem
        srid = lstSeriesInd.Items.Item(lstSeries.SelectedIndex)
        msgBoxRes = MsgBox("Θέλετε να διαγράψετε την σειρά '" & srDescr & "' και όλα τα στοιχεία της;", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)

        If msgBoxRes <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        dScmd = New SQLiteCommand
        ' The three deletes and the commit run as one batch inside a transaction. Dependent rows
        ' in series_data and designs_series are removed before the series row itself.
        sqlst = "begin transaction; "
        sqlst &= "delete from series_data where srid = " & srid & "; "
        sqlst &= "delete from designs_series where srid = " & srid & "; "
        sqlst &= "delete from series where srid = " & srid & "; "

        sqlst &= "commit; "


        dScmd.Connection = conn

        dScmd.CommandText = sqlst
        dScmd.ExecuteNonQuery()

        ' Reloading the series list clears it, which fires SelectedIndexChanged with -1, so the
        ' grid and the design selection are not reloaded.
        Call loadSeries()

    End Sub
End Class
