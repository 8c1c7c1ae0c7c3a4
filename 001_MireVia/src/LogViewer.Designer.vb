Option Strict On
Option Explicit On


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class LogViewer
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New()
    End Sub
    
    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MireVia.LogViewer", GetType(LogViewer).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property btnNext_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("btnNext.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property btnNext_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("btnNext.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property
    
    Friend Shared ReadOnly Property btnNext_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("btnNext.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property btnPrev_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("btnPrev.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property btnPrev_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("btnPrev.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property
    
    Friend Shared ReadOnly Property btnPrev_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("btnPrev.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblComputerName_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("lblComputerName.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblComputerName_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("lblComputerName.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property
    
    Friend Shared ReadOnly Property lblComputerName_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("lblComputerName.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property txterrorlog_DefaultModifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("txterrorlog.DefaultModifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
    
    Friend Shared ReadOnly Property txterrorlog_Locked() As Boolean
        Get
            Dim obj As Object = ResourceManager.GetObject("txterrorlog.Locked", resourceCulture)
            Return CType(obj,Boolean)
        End Get
    End Property
    
    Friend Shared ReadOnly Property txterrorlog_Modifiers() As Global.System.CodeDom.MemberAttributes
        Get
            Dim obj As Object = ResourceManager.GetObject("txterrorlog.Modifiers", resourceCulture)
            Return CType(obj,Global.System.CodeDom.MemberAttributes)
        End Get
    End Property
End Class
