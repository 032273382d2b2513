Imports System.Windows.Forms

''' <summary>What the designer tests add to AldeBexUi: a handler run as its event does, and the error text.</summary>
Public Module DesignerUi
    Public Sub Raise(ByVal objTarget As Object, ByVal strHandler As String, Optional ByVal objArgs As EventArgs = Nothing)
        objTarget.GetType.GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(objTarget, {objTarget, If(objArgs, EventArgs.Empty)})
        AldeBexUi.Pump()
    End Sub

    Public Sub AssertMessage(ByVal strText As String)
        Assert.True(AldeBexUi.Messages.Contains(strText), String.Join(" / ", AldeBexUi.Messages))
    End Sub
End Module
