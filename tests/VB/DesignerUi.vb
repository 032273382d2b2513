Imports System.Windows.Forms

''' <summary>What the designer tests add to AldeBexUi: a handler run as its event does, the message check, a search pick.</summary>
Public Module DesignerUi
    Public Sub Raise(ByVal objTarget As Object, ByVal strHandler As String, Optional ByVal objArgs As EventArgs = Nothing)
        objTarget.GetType.GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(objTarget, {objTarget, If(objArgs, EventArgs.Empty)})
        AldeBexUi.Pump()
    End Sub

    Public Sub AssertMessage(ByVal strText As String)
        Assert.True(AldeBexUi.Messages.Contains(strText), String.Join(" / ", AldeBexUi.Messages))
    End Sub

    ''' <summary>
    ''' Picks the row once Search_Form stands alone: a message box shown while it loads (the column
    ''' widths it cannot set here) keeps it open through a Close.
    ''' </summary>
    Public Sub PickOnSearch(ByVal strText As String)
        AldeBexUi.OnSearch = Sub(frmSearch)
                                 If Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso f.GetType.Name.Contains("MessageBox")) Then
                                     PickOnSearch(strText)
                                 Else
                                     AldeBexUi.PickRow(frmSearch, strText)
                                 End If
                             End Sub
    End Sub
End Module
