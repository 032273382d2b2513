Imports System.Windows.Forms

''' <summary>
''' What the designer tests add to AldeBexUi: a handler run as its event does, the message check, a
''' search pick, and answers for the program's own dialogs (InputBox, the property grid, Formula_Form):
''' each modal form other than a message box or Search_Form that opens takes the next queued answer.
''' </summary>
Public Module DesignerUi
    Friend ReadOnly quAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly lstAnswered As New List(Of Form)
    Private WithEvents tmrDialogs As Timer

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

    ''' <summary>Queues answers for the next dialogs, in order.</summary>
    Public Sub Answer(ByVal ParamArray objAnswers As Action(Of Form)())
        If tmrDialogs Is Nothing Then tmrDialogs = New Timer With {.Interval = 50, .Enabled = True}
        For Each objAnswer In objAnswers
            quAnswers.Enqueue(objAnswer)
        Next
    End Sub

    ''' <summary>An InputBox answer: the text typed, then OK.</summary>
    Public Function Typed(ByVal strText As String) As Action(Of Form)
        Return Sub(frmInput)
                   AllControls(frmInput).OfType(Of TextBox).First.Text = strText
                   AllControls(frmInput).OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text = "OK").PerformClick()
               End Sub
    End Function

    Public Function AllControls(ByVal objParent As Control) As IEnumerable(Of Control)
        Return objParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Sub tmrDialogs_Tick(sender As Object, e As EventArgs) Handles tmrDialogs.Tick
        If quAnswers.Count = 0 Then Exit Sub
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not frmOpen.Visible OrElse Not frmOpen.Modal OrElse lstAnswered.Contains(frmOpen) Then Continue For
            If frmOpen.GetType.Name.Contains("MessageBox") OrElse TypeOf frmOpen Is AldeBex.Search_Form Then Continue For
            lstAnswered.Add(frmOpen)
            quAnswers.Dequeue()(frmOpen)
            Exit For
        Next
    End Sub
End Module
