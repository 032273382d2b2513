Imports System.Data.SqlClient
Imports AldeBex_Class
Imports AldeBex_Functions

''' <summary>
''' Lists the configured SQL Server sources (Source_Config types SQL and SQL_CSV) and, on Check, tries
''' each connection and shows its status and the time it was checked.
''' </summary>
Public Class SQL_Monitoring
    ''' <summary>
    ''' Filled by PopulateSources and read by cmdCheck_Click. Status and Checked On come from the
    ''' query as empty text columns, so Check writes into the same rows the grid shows.
    ''' </summary>
    Dim MySourceTable As DataTable

    Private Sub SQL_Monitoring_Load(sender As Object, e As EventArgs) Handles Me.Load
        FormSettings(Me)
        lblFormName.Text = Me.Text
        frmWait = AddPleaseWaitControl(Me)
        PopulateSources()
    End Sub

    Private Sub PopulateSources()
        MySourceTable = GetSQLiteDataTable("Select SourceId,SourceAlias As [Alias],SourceType As [Type],SourceServer As [Server],SourceDataBase As [Database],'' As Status,'' As [Checked On] From Source_Config Where SourceType In ('SQL','SQL_CSV') Order By SourceAlias", strConfigDBName, True, Nothing)
        grdSources.DataSource = MySourceTable
        ' The id column is hidden only when the query returned a table; when it returned none, the
        ' grid is left with no data source.
        If MySourceTable IsNot Nothing Then grdSources.Columns("SourceId").Visible = False
    End Sub

    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        ' If no sources were loaded, there is nothing to check and the wait control is never
        ' shown.
        If MySourceTable Is Nothing Then Exit Sub
        DisplayPleaseWaitControl(frmWait, True)
        Delay(1)
        For Each MyDataRow As DataRow In MySourceTable.Rows
            Dim objException As Exception = Nothing
            ' GetSqlconnectionString reports its failure through objException. Rethrowing it
            ' inside the Try sends a bad connection string to the Status column, just as a failed
            ' Open does.
            Dim strConnection As String = GetSqlconnectionString(MyDataRow("SourceId").ToString, False, objException)
            Try
                If objException IsNot Nothing Then Throw objException
                ' Opening is the whole test. Using closes the connection at once, so no connection
                ' stays open between rows.
                Using cnSource As New SqlConnection(strConnection)
                    cnSource.Open()
                End Using
                MyDataRow("Status") = "CONNECTED"
            Catch ex As Exception
                MyDataRow("Status") = ex.Message
            End Try
            ' Checked On is stamped on success and on failure alike, so each row shows when it was
            ' last tried.
            MyDataRow("Checked On") = TranslateDateTime(Now)
        Next
        DisplayPleaseWaitControl(frmWait, False)
    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        PopulateSources()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
