Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Opens the database file and creates the tables that are missing, with the columns that
        ''' the series screens use.
        ''' </summary>
        Friend Shared Function OpenDatabase(ByVal fileName As String) As SQLiteConnection
            Dim conn As New SQLiteConnection("Data Source=" & fileName)
            Dim dbCmd As SQLiteCommand

            conn.Open()
            dbCmd = conn.CreateCommand
            dbCmd.CommandText = "create table if not exists series (srid integer, srcode, srdescr, srdescrGB); " & _
                "create table if not exists designs (dsid integer, dsdescr, uf_val real); " & _
                "create table if not exists designs_series (dsid, srid); " & _
                "create table if not exists combinations (cbid integer, cbdescr); " & _
                "create table if not exists series_data (srid, cbid, uf real, width real); "
            dbCmd.ExecuteNonQuery()
            dbCmd.Dispose()
            Return conn
        End Function

        Protected Overrides Sub OnCreateMainForm()
            ' The first command-line argument names the database file.
            Dim fileName As String = "uwCalc.db"
            If Me.CommandLineArgs.Count > 0 Then fileName = Me.CommandLineArgs(0)

            Global.uwCalc.My.Forms.series.conn = OpenDatabase(fileName)
            Me.MainForm = Global.uwCalc.My.Forms.series
        End Sub
    End Class
End Namespace
