Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Namespace ADtools

  ''' <summary>
  ''' Designer editor of a device number: drops down a DeviceNoEditorControl.
  ''' </summary>
  Public Class DeviceNoEditor
    Inherits UITypeEditor

    ''' <summary>
    ''' DropDown makes the property grid show an arrow button that calls EditValue when pressed.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
      Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
      Dim service As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
      ' Without the editor service, as outside a designer, the value comes back unchanged and
      ' nothing is shown.
      If service Is Nothing Then Return value
      Using editor As New DeviceNoEditorControl()
        editor.DeviceNo = CInt(value)
        ' DropDownControl blocks until the drop-down closes, so DeviceNo read next holds the
        ' user's choice.
        service.DropDownControl(editor)
        Return editor.DeviceNo
      End Using
    End Function

  End Class

End Namespace
