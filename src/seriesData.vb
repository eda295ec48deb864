' Edits the uf and width values of one series_data row over a caller-supplied SQLite connection.
' The caller sets the public fields before showing the form, and Load copies them into the
' controls. Save inserts a new row when rid is 0 and otherwise updates that rowid. Delete removes
' the row after a Yes answer. Both close the form only when the command succeeds.
Imports System.Globalization

Public Class seriesData
    Public conn As SQLiteConnection
    Public srid As Long     'series.srid
    Public rid As Long      'series_data.rowid
    Public cbid As Long
    Public ufData As Double
    Public wdData As Double
    Public cbDescr As String

    Private Sub seriesData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCBDescr.Text = cbDescr
        txtUF.Text = ufData
        txtWD.Text = wdData
        ' A rid of 0 marks a row not yet stored, so there is nothing to delete.
        If rid = 0 Then
            cmdDelete.Visible = False
        Else
            cmdDelete.Visible = True
        End If
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If txtUF.Text = "" Or txtWD.Text = "" Then
            MsgBox("   Δεν έχουν συμπληρωθεί όλα τα στοιχεία!   ", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim comm As SQLiteCommand = Nothing
        Try
            ' Commas become dots so that the invariant-culture parse below accepts either
            ' separator, e.g. "2,5" becomes 2.5; "1,234.5" becomes "1.234.5" and fails.
            Dim uf As String = txtUF.Text.Replace(",", ".")
            Dim wd As String = txtWD.Text.Replace(",", ".")
            Dim strSQL As String
            Select Case rid
                Case 0
                    ' The srid and cbid fields are written into the text, while uf and width are
                    ' bound below as parameters.
                    strSQL = "insert into series_data (srid, cbid, uf, width) values (" & srid & "," & cbid & ",@uf,@width) "
                Case Else
                    strSQL = "update series_data set uf=@uf, width = @width where rowid = " & rid & " "
            End Select

            comm = New SQLiteCommand(strSQL, conn)
            ' A parse failure throws into the Catch, which shows the message and leaves the form
            ' open with nothing written.
            comm.Parameters.AddWithValue("@uf", Double.Parse(uf, NumberStyles.Float, CultureInfo.InvariantCulture))
            comm.Parameters.AddWithValue("@width", Double.Parse(wd, NumberStyles.Float, CultureInfo.InvariantCulture))
            comm.ExecuteNonQuery()
            comm.Dispose()
            Me.Close()

        Catch ex As Exception
            If comm IsNot Nothing Then comm.Dispose()
            MsgBox(ex.Message)
        End Try
    End Sub
    
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim strSQL As String
        Dim result As Object = MsgBox("Να γίνει διαγραφή των στοιχείων '" & cbDescr & "';", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If result <> MsgBoxResult.Yes Then Exit Sub
        Try
            Select Case rid
                ' Only a positive rowid issues a delete; any other value does nothing and leaves
                ' the form open.
                Case Is > 0
                    strSQL = "delete from series_data where rowid = " & rid & " "
                    Dim command As New SQLiteCommand(strSQL, conn)
                    command.ExecuteNonQuery()
                    command.Dispose()
                    Me.Close()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
