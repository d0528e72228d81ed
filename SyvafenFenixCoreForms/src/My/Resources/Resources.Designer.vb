Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Syvafen.Fenix.Core.Forms.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property ArgumentIsNotOfRequiredType() As String
            Get
                Return ResourceManager.GetString("ArgumentIsNotOfRequiredType", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandFailureMessage() As String
            Get
                Return ResourceManager.GetString("CommandFailureMessage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CommandFailureMessageCaption() As String
            Get
                Return ResourceManager.GetString("CommandFailureMessageCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeleteFenixUserConfirmation() As String
            Get
                Return ResourceManager.GetString("DeleteFenixUserConfirmation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DeleteUserCaption() As String
            Get
                Return ResourceManager.GetString("DeleteUserCaption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DomainUsersTitle() As String
            Get
                Return ResourceManager.GetString("DomainUsersTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FenixUserTitle() As String
            Get
                Return ResourceManager.GetString("FenixUserTitle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GroupSelection() As String
            Get
                Return ResourceManager.GetString("GroupSelection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoGroupsSelected() As String
            Get
                Return ResourceManager.GetString("NoGroupsSelected", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReturnValueOfMethodIsNull() As String
            Get
                Return ResourceManager.GetString("ReturnValueOfMethodIsNull", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SkupinyNenalezeny() As String
            Get
                Return ResourceManager.GetString("SkupinyNenalezeny", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserDescription() As String
            Get
                Return ResourceManager.GetString("UserDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UserPrincipalName() As String
            Get
                Return ResourceManager.GetString("UserPrincipalName", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
