' Reflection bridge that the XAML loader calls to reach non-public types and members of this
' assembly: it builds objects, reads and writes properties, makes delegates and attaches events on
' the loader's behalf.
#Region "Imports"
Imports System.Windows
Imports System.Reflection
Imports System.Windows.Markup
Imports System.ComponentModel
#End Region ' Imports
Namespace XamlGeneratedNamespace
  ''' <summary>
  ''' GeneratedInternalTypeHelper
  ''' </summary>
  <DebuggerNonUserCodeAttribute(), _
   EditorBrowsableAttribute(EditorBrowsableState.Never), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0") > _
  Public NotInheritable Class GeneratedInternalTypeHelper
      Inherits InternalTypeHelper
    Protected Overrides Function CreateInstance(ByVal type As Type, ByVal culture As System.Globalization.CultureInfo) As Object
      ' NonPublic lets internal or private constructors be used; with Nothing for both binder and
      ' arguments, the parameterless constructor runs.
      Return Activator.CreateInstance(type, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.CreateInstance, Nothing, Nothing, culture)
    End Function
    Protected Overrides Function GetPropertyValue(ByVal propertyInfo As PropertyInfo, ByVal target As Object, ByVal culture As System.Globalization.CultureInfo) As Object
      Return propertyInfo.GetValue(target, BindingFlags.Default, Nothing, Nothing, culture)
    End Function
    Protected Overrides Sub SetPropertyValue(ByVal propertyInfo As PropertyInfo, ByVal target As Object, ByVal value As Object, ByVal culture As System.Globalization.CultureInfo)
      ' BindingFlags.Default with no index arguments, so this suits non-indexed properties only.
      propertyInfo.SetValue(target, value, BindingFlags.[Default], Nothing, Nothing, culture)
    End Sub
    Protected Overrides Function CreateDelegate(ByVal delegateType As Type, ByVal target As Object, ByVal handler As String) As [Delegate]
      ' Calls a private instance method named _CreateDelegate on the target, passing the delegate
      ' type and handler name; a target without that method makes InvokeMember throw.
      Return CType(target.GetType.InvokeMember("_CreateDelegate", BindingFlags.InvokeMethod Or BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, target, New Object() {delegateType, handler}, Nothing), [Delegate])
    End Function
    Protected Overrides Sub AddEventHandler(ByVal eventInfo As EventInfo, ByVal target As Object, ByVal handler As [Delegate])
      eventInfo.AddEventHandler(target, handler)
    End Sub
  End Class
End Namespace
