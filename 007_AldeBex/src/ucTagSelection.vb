Public Class ucTagSelection
    ''' <summary>
    ''' Data source of the chosen tags; reads 0 until a caller sets it.
    ''' </summary>
    Public SourceId As Long
End Class
