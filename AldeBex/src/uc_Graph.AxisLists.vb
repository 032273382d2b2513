' Fills a combo box with P-series and/or S-series axis labels chosen by two code arguments, then
' selects the first label; the other handlers have empty bodies.
Partial Public Class uc_Graph
    Inherits System.Windows.Forms.UserControl


    Private Sub uc_Graph_Load(sender As System.Object, e As System.EventArgs)

    End Sub


    Public Sub PopulateAxisComboBox(ByVal cmbObj As ComboBox, Optional ByVal strAxisType As String = "S", Optional ByVal strAxisFor As String = "A")

        Try
            cmbObj.Items.Clear()

            ' Only "S" skips the P group, and the default arguments yield ten items: P, P2 to P5,
            ' S, S2 to S5.
            If strAxisFor <> "S" Then
                If strAxisType = "S" Then
                    cmbObj.Items.Add("P")
                End If
                cmbObj.Items.Add("P2")
                cmbObj.Items.Add("P3")
                cmbObj.Items.Add("P4")
                cmbObj.Items.Add("P5")

            End If
            If strAxisFor <> "P" Then
                If strAxisType = "S" Then
                    cmbObj.Items.Add("S")
                End If
                cmbObj.Items.Add("S2")
                cmbObj.Items.Add("S3")
                cmbObj.Items.Add("S4")
                cmbObj.Items.Add("S5")

            End If
            ' At least one of the two groups always runs, so the list is never empty here and
            ' index 0 exists.
            cmbObj.SelectedIndex = CInt("0")

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs)

    End Sub
End Class
