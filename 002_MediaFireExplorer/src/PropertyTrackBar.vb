' Provides a drop-down slider editor for an unsigned 16-bit property in a property grid. The grid
' calls GetEditStyle to show a drop-down arrow. It then calls EditValue, which takes the slider
' bounds from the property's Description text, shows the slider and returns its final position.
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class PropertyTrackBar : Inherits UITypeEditor

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overloads Overrides Function EditValue(
                                                      ByVal context As System.ComponentModel.ITypeDescriptorContext,
                                                      ByVal provider As IServiceProvider,
                                                      ByVal value As Object
                                                ) As Object

        Dim edSvc As IWindowsFormsEditorService = Nothing

        If Not provider Is Nothing Then
            edSvc =
                TryCast(provider.GetService(GetType(IWindowsFormsEditorService)),
                           IWindowsFormsEditorService)
        End If

        If Not edSvc Is Nothing Then

            Dim trackBar As New TrackBar

            ' The Description must hold "min,max"; for example, "0,100" gives a range of 0 to 100.
            trackBar.Minimum = context.PropertyDescriptor.Description.Split(","c)(0)
            trackBar.Maximum = context.PropertyDescriptor.Description.Split(","c)(1)
            ' The current value must lie inside that range.
            trackBar.Value = CType(value, UShort)

            ' This blocks until the drop-down closes.
            edSvc.DropDownControl(trackBar)

            value = CUShort(trackBar.Value)

        End If

        ' If there is no editor service, the value is returned unchanged.
        Return value

    End Function

End Class
