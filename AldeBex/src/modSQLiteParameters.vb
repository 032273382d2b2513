Imports System.Data.SQLite

''' <summary>
''' The SQL written for the screens added to this program takes its values as parameters @p0, @p1 ...
''' Reads pass Params(...) to GetSQLiteDataTable; writes go through ExecuteSQLiteQuery, which returns 1
''' when the statement ran (lngRowId then holds the row id of an INSERT) and 0 when it failed, as
''' UpdateSQLLiteTabelQuery does.
''' </summary>
Module modSQLiteParameters
    Public Function Params(ByVal ParamArray objValues() As Object) As SQLiteParameter()
        Dim objParameters(objValues.Length - 1) As SQLiteParameter
        For intIndex As Integer = 0 To objValues.Length - 1
            objParameters(intIndex) = New SQLiteParameter("@p" & intIndex, objValues(intIndex))
        Next
        Return objParameters
    End Function

    Public Function ExecuteSQLiteQuery(ByVal strQuery As String, ByVal objParameters() As SQLiteParameter, Optional ByRef lngRowId As Long = 0) As Integer
        Try
            Using SQLiteconn As New SQLiteConnection("Data Source=" & strDBPath & strConfigDBName & ";Version=3;FailIfMissing=True;" & If(strDBPassword = String.Empty, "", "Password=" & strDBPassword & ";"))
                SQLiteconn.Open()
                Using Mycmd As New SQLiteCommand(strQuery, SQLiteconn)
                    Mycmd.Parameters.AddRange(objParameters)
                    Mycmd.ExecuteNonQuery()
                    lngRowId = SQLiteconn.LastInsertRowId
                End Using
            End Using
            Return 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Nothing)
            Return 0
        End Try
    End Function
End Module
