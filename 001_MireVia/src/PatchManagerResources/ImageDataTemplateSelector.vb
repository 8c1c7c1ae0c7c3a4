Imports System.Windows
Imports System.Windows.Controls
Imports MireVia.PatchManagerModels

Namespace PatchManagerResources

    ''' <summary>
    ''' Container for selecting datatemplates at runtime. Please see the data template file on how to use the selector in xaml
    ''' </summary>
    Public Class ImageDataTemplateSelector
        Inherits DataTemplateSelector

        ''' <summary>
        ''' Returning Nothing leaves the container on its default template.
        ''' </summary>
        Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
            ' Resources are resolved upward from the container, so every key below must be
            ' reachable from where the selector is used. FindResource throws when a key is
            ' missing.
            Dim frameworkElement As FrameworkElement = TryCast(container, FrameworkElement)
            If frameworkElement IsNot Nothing AndAlso item IsNot Nothing Then

                'check if item is a check item - used to display checkmarks
                If TypeOf item Is CheckItem Then
                    ' Zero means yes here: Check = 0 picks OptionYes, and any other value picks
                    ' OptionNo.
                    If CType(item, CheckItem).Check = 0 Then
                        Return TryCast(frameworkElement.FindResource("OptionYes"), DataTemplate)
                    Else
                        Return TryCast(frameworkElement.FindResource("OptionNo"), DataTemplate)
                    End If

                    'check if item is a population setting - used to display population values
                ElseIf TypeOf item Is PopulationItem Then
                    ' Population 0 picks Auto, and any other value picks Manual.
                    If CType(item, PopulationItem).Population = 0 Then
                        Return TryCast(frameworkElement.FindResource("Auto"), DataTemplate)
                    Else
                        Return TryCast(frameworkElement.FindResource("Manual"), DataTemplate)
                    End If

                    'check if item is a patch state name - used to display patch state in various views
                ElseIf TypeOf item Is String Then
                    ' Matched case-sensitively against PatchStates member names. A string naming
                    ' no listed state falls through to Nothing.
                    Select Case item.ToString
                        Case PatchStates.NotAttempted.ToString
                            Return TryCast(frameworkElement.FindResource("NotAttempted"), DataTemplate)
                        Case PatchStates.Failed.ToString
                            ' Failed uses the key DT_Failed, unlike the other states, whose keys
                            ' equal their names.
                            Return TryCast(frameworkElement.FindResource("DT_Failed"), DataTemplate)
                        Case PatchStates.Installed.ToString
                            Return TryCast(frameworkElement.FindResource("Installed"), DataTemplate)
                        Case PatchStates.Pushed.ToString
                            Return TryCast(frameworkElement.FindResource("Pushed"), DataTemplate)
                    End Select
                End If
            End If

            Return Nothing

        End Function
    End Class

End Namespace
