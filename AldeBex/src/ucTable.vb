''' <summary>
''' A user control that hides itself, rather than closing or disposing, when its close button is
''' clicked.
''' </summary>
Public Class ucTable

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Visible = False
    End Sub

    Private Sub cmdTable_Click(sender As Object, e As EventArgs) Handles cmdTable.Click

    End Sub
End Class
