Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' The PropertyGrid editor TableCellControlProperties names for its multi-line text properties: a
''' drop-down text box that keeps line breaks.
''' </summary>
Public Class MultiLineString
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(context As System.ComponentModel.ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Dim objEditorService As IWindowsFormsEditorService = Nothing
        If provider IsNot Nothing Then objEditorService = provider.GetService(GetType(IWindowsFormsEditorService))
        ' With no provider or no editor service, the value is returned unchanged.
        If objEditorService Is Nothing Then Return value
        ' Appending "" turns Nothing into empty text, and AcceptsReturn lets Enter insert a line
        ' break in the box.
        Dim txtText As New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .Size = New Size(300, 120), .Text = value & ""}
        ' DropDownControl returns only once the drop-down closes, so the next line reads the
        ' finished text.
        objEditorService.DropDownControl(txtText)
        Return txtText.Text
    End Function
End Class
