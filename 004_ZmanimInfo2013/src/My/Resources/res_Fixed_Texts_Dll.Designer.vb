Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class res_Fixed_Texts_Dll
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Zmanim_Info_2013.res_Fixed_Texts_Dll", GetType(res_Fixed_Texts_Dll).Assembly)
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
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property ChabadDays() As String
            Get
                Return ResourceManager.GetString("ChabadDays", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Day_Description() As String
            Get
                Return ResourceManager.GetString("Day_Description", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Halacha_Yomit() As String
            Get
                Return ResourceManager.GetString("Halacha_Yomit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Halacha_Yomit1() As String
            Get
                Return ResourceManager.GetString("Halacha_Yomit1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Halacha_Yomit2() As String
            Get
                Return ResourceManager.GetString("Halacha_Yomit2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Mishnayot_Num() As String
            Get
                Return ResourceManager.GetString("Mishnayot_Num", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Parashot_14_Kinds1() As String
            Get
                Return ResourceManager.GetString("Parashot_14_Kinds1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Parashot_Data1() As String
            Get
                Return ResourceManager.GetString("Parashot_Data1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ParashotNames() As String
            Get
                Return ResourceManager.GetString("ParashotNames", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Rambam_1_Pereq() As String
            Get
                Return ResourceManager.GetString("Rambam_1_Pereq", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Rambam_3_Pereq() As String
            Get
                Return ResourceManager.GetString("Rambam_3_Pereq", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Rambam_613() As String
            Get
                Return ResourceManager.GetString("Rambam_613", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Shas_Names() As String
            Get
                Return ResourceManager.GetString("Shas_Names", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TanyaMeuberet() As String
            Get
                Return ResourceManager.GetString("TanyaMeuberet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TanyaPshuta() As String
            Get
                Return ResourceManager.GetString("TanyaPshuta", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Tokatzinski_data() As String
            Get
                Return ResourceManager.GetString("Tokatzinski_data", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property WorldPlc() As String
            Get
                Return ResourceManager.GetString("WorldPlc", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
