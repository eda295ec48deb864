''' <summary>
''' The series window and the seriesData dialog on a new database file, driven by their own
''' buttons. A modal dialog runs its own message loop, so the timer answers it from inside.
''' </summary>
Public Class SeriesTests
    Implements IDisposable

    Private ReadOnly fileName As String = IO.Path.GetTempFileName()
    Private ReadOnly conn As SQLiteConnection
    Private ReadOnly form As New uwCalc.series
    ''' <summary>
    ''' The timer raises Tick on the UI thread, so it keeps firing from inside a modal dialog's
    ''' message loop while a click in a test is blocked waiting for that dialog.
    ''' </summary>
    Private WithEvents answerTimer As New Timer With {.Interval = 50}
    Private steps As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' Counts the steps taken since the last Answer call, so a test can assert how many dialogs a
    ''' single click opened.
    ''' </summary>
    Private answered As Integer
    ''' <summary>
    ''' True from posting a step until that step starts, so a tick in between does not dequeue a
    ''' second step for the same dialog.
    ''' </summary>
    Private waiting As Boolean
    ''' <summary>
    ''' Holds the seriesData dialog's fields as it opened, in the form "label|uf text|width
    ''' text|delete visible".
    ''' </summary>
    Private dataShown As String

    Public Sub New()
        ' The inserts below rely on OpenDatabase leaving the tables in place on the empty
        ' temporary file.
        conn = uwCalc.My.MyApplication.OpenDatabase(fileName)
        ' Exec numbers parameters by position, so the values pair as (1, D1), (2, D2) and (3, D3).
        Exec("insert into designs (dsid, dsdescr, uf_val) values (@p0, @p1, 1.2), (@p2, @p3, 1.4), (@p4, @p5, 1.1)", 1, "D1", 2, "D2", 3, "D3")
        Exec("insert into combinations (cbid, cbdescr) values (@p0, @p1), (@p2, @p3)", 1, "C1", 2, "C2")
        form.conn = conn
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer goes first so no tick touches a disposed form, and the connection is closed so
        ' the file is not held open when it is deleted.
        answerTimer.Dispose()
        form.Dispose()
        conn.Close()
        IO.File.Delete(fileName)
    End Sub

    Private Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Using cmd As New SQLiteCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                ' Parameters are named by position, so SQL can use one value twice, as ShowSeries
                ' does with @p1.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The rows as "a|b;c|d".</summary>
    Private Function Query(ByVal sql As String) As String
        Dim rows As New List(Of String)
        Using cmd As New SQLiteCommand(sql, conn), reader As SQLiteDataReader = cmd.ExecuteReader()
            While reader.Read()
                ' Invariant culture keeps decimals with a point, so 1.4 reads "1.4" on any
                ' machine.
                rows.Add(String.Join("|", Enumerable.Range(0, reader.FieldCount).Select(Function(i) Convert.ToString(reader.GetValue(i), Globalization.CultureInfo.InvariantCulture))))
            End While
        End Using
        Return String.Join(";", rows)
    End Function

    Private Function Grid() As String
        ' Columns 2 to 4 hold the combination, uf and width, as the expected "C1|0|0;C2|1.4|0.07"
        ' shows.
        Return String.Join(";", form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1}|{2}", r.Cells(2).Value, r.Cells(3).Value, r.Cells(4).Value)))
    End Function

    ''' <summary>Adds series 1, 2, ... of these names and shows the window.</summary>
    Private Sub ShowSeries(ByVal ParamArray names() As String)
        For i As Integer = 0 To names.Length - 1
            ' Series i gets srid i + 1, and its code and both descriptions all take the same name
            ' through @p1.
            Exec("insert into series (srid, srcode, srdescr, srdescrGB) values (@p0, @p1, @p1, @p1)", i + 1, names(i))
        Next
        form.Show()
    End Sub

    ''' <summary>Answers the dialogs that the next click opens, one step each, in order.</summary>
    Private Sub Answer(ByVal ParamArray dialogSteps() As Action(Of Form))
        ' Any steps left from an earlier click are dropped, and the count restarts for this click.
        steps = New Queue(Of Action(Of Form))(dialogSteps)
        answered = 0
        ' Started before the click, because the click does not return until its modal dialog
        ' closes.
        answerTimer.Start()
    End Sub

    Private Sub answerTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answerTimer.Tick
        ' The last visible open form is the newest one, which is the dialog to answer, or the main
        ' window in the start test.
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        If dialog Is Nothing OrElse waiting Then Exit Sub
        ' A dialog beyond the steps is closed, so that a broken job fails instead of hanging.
        If steps.Count = 0 Then
            ' Only modal forms are closed, so the series window stays open when no steps are left.
            If dialog.Modal Then dialog.Close()
            Exit Sub
        End If
        If TypeOf dialog Is uwCalc.seriesData Then
            With CType(dialog, uwCalc.seriesData)
                ' Read before the step runs, so it shows what the dialog opened with, not what the
                ' step types.
                dataShown = .lblCBDescr.Text & "|" & .txtUF.Text & "|" & .txtWD.Text & "|" & .cmdDelete.Visible
            End With
        End If
        ' Mono fires no tick while one runs, so the step is posted to let a dialog that it opens be
        ' answered as well.
        Dim answerStep As Action(Of Form) = steps.Dequeue()
        answered += 1
        waiting = True
        ' Posting lets this tick return first, so a dialog the step opens gets its own tick and
        ' step.
        dialog.BeginInvoke(New Action(Sub()
                                          waiting = False
                                          answerStep(dialog)
                                      End Sub))
    End Sub

    ''' <summary>Types the texts into the dialog's text boxes, top first, and clicks the button.</summary>
    Private Shared Function Press(ByVal button As String, ByVal ParamArray typed() As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim all As List(Of Control) = AllControls(dialog).ToList()
                   ' Boxes are filled from the top, so the first text goes to the uppermost box;
                   ' the save tests show that box takes uf.
                   Dim boxes = all.OfType(Of TextBox).OrderBy(Function(b) b.Top).ToList()
                   For i As Integer = 0 To typed.Length - 1
                       boxes(i).Text = typed(i)
                   Next
                   ' With no texts the step only clicks, as for the OK and Yes prompts.
                   all.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
               End Sub
    End Function

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Walks the tree depth first, parent before children, so controls inside panels are found
        ' too.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Double-clicks the grid on this row, or on no row when it is -1.</summary>
    Private Sub DoubleClickRow(ByVal row As Integer)
        ' Column 2 is made current so the handler sees this row; with -1 the current cell is left
        ' as it is.
        If row >= 0 Then form.DataGridView1.CurrentCell = form.DataGridView1.Item(2, row)
        ' OnDoubleClick is protected, so it is called through reflection to raise DoubleClick
        ' without mouse input.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.DataGridView1, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub StartOpensTheSeriesWindowOnTheNamedFile()
        Exec("insert into series (srid, srcode, srdescr, srdescrGB) values (@p0, @p1, @p1, @p1)", 1, "S1")
        Dim listed As String = Nothing
        Answer(Sub(main)
                   With CType(main, uwCalc.series)
                       listed = String.Join(",", .lstSeries.Items.Cast(Of Object)) & "/" & String.Join(",", .lstDesigns.Items.Cast(Of Object))
                   End With
                   main.Close()
               End Sub)
        ' The file name is the command-line argument; closing the main window in the step ends
        ' Run.
        uwCalc.My.MyProject.Application.Run({fileName})

        Assert.Equal("S1/D1,D2,D3", listed)
        Assert.Equal("combinations;designs;designs_series;series;series_data", Query("select name from sqlite_master where type = 'table' order by name"))
    End Sub

    <Fact>
    Public Sub PickingASeriesShowsItsValuesAndDesigns()
        ' Only C2 gets values, so C1 shows 0|0 in the grid.
        Exec("insert into series_data (srid, cbid, uf, width) values (@p0, @p1, @p2, @p3)", 1, 2, 1.4, 0.07)
        ' Designs 1 and 3 are linked to series 1 through the reused @p1, so list indices 0 and 2
        ' end up selected.
        Exec("insert into designs_series (dsid, srid) values (@p0, @p1), (@p2, @p1)", 1, 1, 3)
        ShowSeries("S1")
        form.lstSeries.SelectedIndex = 0

        Assert.Equal("C1|0|0;C2|1.4|0.07", Grid())
        Assert.Equal({0, 2}, form.lstDesigns.SelectedIndices.Cast(Of Integer))
        ' Reloading the list clears the selection, which must not fail.
        form.lstSeries.SelectedIndex = -1
    End Sub

    <Fact>
    Public Sub UpdateMakesTheLinksMatchTheSelectedDesigns()
        Exec("insert into designs_series (dsid, srid) values (@p0, @p1)", 1, 1)
        ShowSeries("S1")
        form.lstSeries.SelectedIndex = 0
        form.lstDesigns.SetSelected(0, False)
        form.lstDesigns.SetSelected(1, True)
        form.lstDesigns.SetSelected(2, True)
        Answer(Press("Yes"))
        form.cmdUpdate.PerformClick()

        ' The link of design 1 is removed and designs 2 and 3 are added.
        Assert.Equal("2|1;3|1", Query("select dsid, srid from designs_series order by dsid"))
    End Sub

    <Fact>
    Public Sub NewSeriesTakesTheNextSrid()
        ShowSeries()
        Answer(Press("OK", "S1"))
        form.cmdNewSeries.PerformClick()
        Answer(Press("OK", "S2"))
        form.cmdNewSeries.PerformClick()

        Assert.Equal("1|S1|S1|S1;2|S2|S2|S2", Query("select * from series order by srid"))
        Assert.Equal({"S1", "S2"}, form.lstSeries.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub NewSeriesRefusesAnExistingOrEmptyName()
        ShowSeries("S1")
        ' The duplicate name brings a refusal answered by OK, which makes two dialogs; for the
        ' empty name, any second dialog is closed by the tick.
        Answer(Press("OK", "S1"), Press("OK"))
        form.cmdNewSeries.PerformClick()
        Assert.Equal(2, answered)
        Answer(Press("OK", ""))
        form.cmdNewSeries.PerformClick()

        Assert.Equal("1", Query("select count(*) from series"))
    End Sub

    <Fact>
    Public Sub DeleteSeriesRemovesItWithItsRows()
        ' Both series have a data row and a link, so after deleting S1 only srid 2 remains in all
        ' three tables.
        Exec("insert into series_data (srid, cbid, uf, width) values (@p0, 1, 1.4, 0.07), (@p1, 1, 1.5, 0.08)", 1, 2)
        Exec("insert into designs_series (dsid, srid) values (1, @p0), (1, @p1)", 1, 2)
        ShowSeries("S1", "S2")
        form.lstSeries.SelectedIndex = 0
        Answer(Press("Yes"))
        form.Button1.PerformClick()

        Assert.Equal("2|2|2", Query("select (select srid from series), (select srid from series_data), (select srid from designs_series)"))
        Assert.Equal({"S2"}, form.lstSeries.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub UpdateAndDeleteWarnWithoutAPickedSeries()
        ShowSeries("S1")
        ' With no series picked, each button shows one warning and changes nothing.
        form.lstDesigns.SetSelected(0, True)
        Answer(Press("OK"))
        form.cmdUpdate.PerformClick()
        Assert.Equal(1, answered)
        Answer(Press("OK"))
        form.Button1.PerformClick()
        Assert.Equal(1, answered)

        Assert.Equal("0|1", Query("select count(*), (select count(*) from series) from designs_series"))
    End Sub

    <Fact>
    Public Sub SaveInsertsThenUpdatesTheValues()
        ShowSeries("S1")
        form.lstSeries.SelectedIndex = 0
        ' Row 1 is C2; "1,6" with a comma is stored as 1.6, and the dialog opens with zeros and no
        ' delete button because no row exists yet.
        Answer(Press("ΑΠΟΘΗΚΕΥΣΗ", "1,6", "0,07"))
        DoubleClickRow(1)
        Assert.Equal("C2|0|0|False", dataShown)
        Assert.Equal("1|2|1.6|0.07", Query("select srid, cbid, uf, width from series_data"))
        Assert.Equal("C1|0|0;C2|1.6|0.07", Grid())

        Answer(Press("ΑΠΟΘΗΚΕΥΣΗ", "1.8", "0.07"))
        DoubleClickRow(1)
        ' The second button leaves without saving, so the typed 2 and 2 are discarded; rowid 1
        ' shows the save updated the row instead of adding one.
        Answer(Press("ΕΠΙΣΤΡΟΦΗ", "2", "2"))
        DoubleClickRow(1)

        Assert.Equal("C2|1.8|0.07|True", dataShown)
        Assert.Equal("1|1|2|1.8|0.07", Query("select rowid, srid, cbid, uf, width from series_data"))
    End Sub

    <Fact>
    Public Sub SaveRefusesAnEmptyFieldOrTextThatIsNoNumber()
        ShowSeries("S1")
        form.lstSeries.SelectedIndex = 0
        ' The first double-click uses all five steps: two refusals, each answered by OK, and then
        ' leaving the dialog.
        Answer(Press("ΑΠΟΘΗΚΕΥΣΗ", "", "0.07"), Press("OK"), Press("ΑΠΟΘΗΚΕΥΣΗ", "1.4", "abc"), Press("OK"), Press("ΕΠΙΣΤΡΟΦΗ"))
        DoubleClickRow(0)
        Exec("delete from combinations")
        form.loadSeriesData(1)
        ' This runs with an empty queue on a grid with no combinations, so any dialog it opened
        ' would be closed unanswered.
        DoubleClickRow(-1)

        Assert.Equal(5, answered)
        Assert.Equal("0", Query("select count(*) from series_data"))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCombinationsRow()
        Exec("insert into series_data (srid, cbid, uf, width) values (@p0, @p1, @p2, @p3), (@p0, @p4, @p2, @p3)", 1, 1, 1.4, 0.07, 2)
        ShowSeries("S1")
        form.lstSeries.SelectedIndex = 0
        ' The delete button and then Yes for the confirmation remove C1's row, so C1 shows zeros
        ' again.
        Answer(Press("ΔΙΑΓΡΑΦΗ"), Press("Yes"))
        DoubleClickRow(0)

        Assert.Equal("2", Query("select cbid from series_data"))
        Assert.Equal("C1|0|0;C2|1.4|0.07", Grid())
    End Sub
End Class
