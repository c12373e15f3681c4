Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class res_Zmanim

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Zmanim_Info_2013.res_Zmanim", GetType(res_Zmanim).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Ashkenazi() As String
            Get
                Return ResourceManager.GetString("Ashkenazi", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ashkenazi_Short() As String
            Get
                Return ResourceManager.GetString("Ashkenazi_Short", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Europe() As String
            Get
                Return ResourceManager.GetString("Europe", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HaKotel() As String
            Get
                Return ResourceManager.GetString("HaKotel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Kise_Rachamim() As String
            Get
                Return ResourceManager.GetString("Kise_Rachamim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Levana() As String
            Get
                Return ResourceManager.GetString("Levana", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sefaradi() As String
            Get
                Return ResourceManager.GetString("Sefaradi", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Temanim() As String
            Get
                Return ResourceManager.GetString("Temanim", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tokatzinski() As String
            Get
                Return ResourceManager.GetString("Tokatzinski", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
