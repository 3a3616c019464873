Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CTLex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AlreadyStarted() As String
            Get
                Return ResourceManager.GetString("AlreadyStarted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AscClearData() As String
            Get
                Return ResourceManager.GetString("AscClearData", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Confirmation() As String
            Get
                Return ResourceManager.GetString("Confirmation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CouldNotOpend() As String
            Get
                Return ResourceManager.GetString("CouldNotOpend", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Free15minutes() As String
            Get
                Return ResourceManager.GetString("Free15minutes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InputCompleted() As String
            Get
                Return ResourceManager.GetString("InputCompleted", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoPlugIn() As String
            Get
                Return ResourceManager.GetString("NoPlugIn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NotCompatiblePlugin() As String
            Get
                Return ResourceManager.GetString("NotCompatiblePlugin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PlugNotRead() As String
            Get
                Return ResourceManager.GetString("PlugNotRead", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
