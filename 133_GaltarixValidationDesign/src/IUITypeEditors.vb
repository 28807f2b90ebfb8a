' Property-grid editors that open a modal dialog on a LookupSettings collection; both classes
' share one pattern and differ only in dialog and property.
Imports System.ComponentModel
Imports System.Drawing.Design

Public Class ColumnHeadersEditor
  Inherits UITypeEditor

  Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

    If Not context Is Nothing AndAlso Not context.Instance Is Nothing And Not provider Is Nothing Then
      ' DirectCast throws InvalidCastException unless the edited object is a LookupSettings.
      frmColumnHeaders.Execute(DirectCast(context.Instance, LookupSettings).ColumnHeaders)
    End If
    ' Returned unchanged, so the grid assigns nothing new; edits persist only through the dialog's
    ' own changes to the collection.
    Return value
  End Function

  Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle

    If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then
      ' Modal gives the grid an ellipsis button; with no context the base style applies.
      Return UITypeEditorEditStyle.Modal
    End If
    Return MyBase.GetEditStyle(context)
  End Function
End Class

Public Class VisibleFieldsEditor
  Inherits UITypeEditor

  Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

    If Not context Is Nothing AndAlso Not context.Instance Is Nothing And Not provider Is Nothing Then
      ' Same cast rule; this dialog receives VisibleFields.
      dlgVisFldsEditor.Execute(DirectCast(context.Instance, LookupSettings).VisibleFields)
    End If
    Return value
  End Function

  Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle

    If Not context Is Nothing AndAlso Not context.Instance Is Nothing Then
      Return UITypeEditorEditStyle.Modal
    End If
    Return MyBase.GetEditStyle(context)
  End Function
End Class
