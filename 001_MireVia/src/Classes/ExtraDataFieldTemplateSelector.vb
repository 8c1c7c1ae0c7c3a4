' Picks the WPF data template for each extra-data field from the field view model's Type. Text
' maps to the text box template, Selection to the check box template, and Combo to the combo box
' template. Any other value falls back to the text box template.
Imports System.Windows.Controls

Namespace Classes
    Public Class ExtraDataFieldTemplateSelector
        Inherits System.Windows.Controls.DataTemplateSelector

        Public Property CheckBoxTemplate() As System.Windows.DataTemplate
        Public Property TextBoxTemplate() As System.Windows.DataTemplate
        Public Property ComboBoxTemplate() As System.Windows.DataTemplate

        Public Overrides Function SelectTemplate(item As Object, container As System.Windows.DependencyObject) As System.Windows.DataTemplate
            ' The cast throws if an item is not an ExtraDataFieldViewModel, and a template
            ' property left unset returns Nothing.
            Dim model As ExtraDataFieldViewModel = DirectCast(item, ExtraDataFieldViewModel)
            Select Case model.Type
                Case EvvaLinCommon.ManagedEnums.ExtraFieldType.Text
                    Return TextBoxTemplate
                Case EvvaLinCommon.ManagedEnums.ExtraFieldType.Selection
                    Return CheckBoxTemplate
                Case EvvaLinCommon.ManagedEnums.ExtraFieldType.Combo
                    Return ComboBoxTemplate
                Case Else
                    Return TextBoxTemplate
            End Select

        End Function

    End Class
End Namespace
