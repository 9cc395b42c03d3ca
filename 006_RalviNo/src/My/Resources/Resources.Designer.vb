Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RalviNo.Resources", GetType(Resources).Assembly)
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
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CSAA001f() As String
            Get
                Return ResourceManager.GetString("CSAA001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA002f() As String
            Get
                Return ResourceManager.GetString("CSAA002f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA003f() As String
            Get
                Return ResourceManager.GetString("CSAA003f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA004f() As String
            Get
                Return ResourceManager.GetString("CSAA004f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA005f() As String
            Get
                Return ResourceManager.GetString("CSAA005f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA006f() As String
            Get
                Return ResourceManager.GetString("CSAA006f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA007f() As String
            Get
                Return ResourceManager.GetString("CSAA007f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA008s() As String
            Get
                Return ResourceManager.GetString("CSAA008s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA009f() As String
            Get
                Return ResourceManager.GetString("CSAA009f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA010f() As String
            Get
                Return ResourceManager.GetString("CSAA010f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA011f() As String
            Get
                Return ResourceManager.GetString("CSAA011f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA012s() As String
            Get
                Return ResourceManager.GetString("CSAA012s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA013f() As String
            Get
                Return ResourceManager.GetString("CSAA013f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA014s() As String
            Get
                Return ResourceManager.GetString("CSAA014s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAA015s() As String
            Get
                Return ResourceManager.GetString("CSAA015s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB001f() As String
            Get
                Return ResourceManager.GetString("CSAB001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB002f() As String
            Get
                Return ResourceManager.GetString("CSAB002f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB003s() As String
            Get
                Return ResourceManager.GetString("CSAB003s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB004s() As String
            Get
                Return ResourceManager.GetString("CSAB004s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB005f() As String
            Get
                Return ResourceManager.GetString("CSAB005f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB006f() As String
            Get
                Return ResourceManager.GetString("CSAB006f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB007f() As String
            Get
                Return ResourceManager.GetString("CSAB007f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAB008f() As String
            Get
                Return ResourceManager.GetString("CSAB008f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC001f() As String
            Get
                Return ResourceManager.GetString("CSAC001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC002f() As String
            Get
                Return ResourceManager.GetString("CSAC002f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC003f() As String
            Get
                Return ResourceManager.GetString("CSAC003f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC004f() As String
            Get
                Return ResourceManager.GetString("CSAC004f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC005f() As String
            Get
                Return ResourceManager.GetString("CSAC005f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC006f() As String
            Get
                Return ResourceManager.GetString("CSAC006f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC007s() As String
            Get
                Return ResourceManager.GetString("CSAC007s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC008s() As String
            Get
                Return ResourceManager.GetString("CSAC008s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC009f() As String
            Get
                Return ResourceManager.GetString("CSAC009f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC010f() As String
            Get
                Return ResourceManager.GetString("CSAC010f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC011f() As String
            Get
                Return ResourceManager.GetString("CSAC011f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC012s() As String
            Get
                Return ResourceManager.GetString("CSAC012s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC013f() As String
            Get
                Return ResourceManager.GetString("CSAC013f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC014f() As String
            Get
                Return ResourceManager.GetString("CSAC014f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC015f() As String
            Get
                Return ResourceManager.GetString("CSAC015f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC016f() As String
            Get
                Return ResourceManager.GetString("CSAC016f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC017f() As String
            Get
                Return ResourceManager.GetString("CSAC017f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC018f() As String
            Get
                Return ResourceManager.GetString("CSAC018f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC019f() As String
            Get
                Return ResourceManager.GetString("CSAC019f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC020f() As String
            Get
                Return ResourceManager.GetString("CSAC020f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC021f() As String
            Get
                Return ResourceManager.GetString("CSAC021f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC022f() As String
            Get
                Return ResourceManager.GetString("CSAC022f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC023s() As String
            Get
                Return ResourceManager.GetString("CSAC023s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC024f() As String
            Get
                Return ResourceManager.GetString("CSAC024f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC025f() As String
            Get
                Return ResourceManager.GetString("CSAC025f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC026f() As String
            Get
                Return ResourceManager.GetString("CSAC026f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC027f() As String
            Get
                Return ResourceManager.GetString("CSAC027f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC028f() As String
            Get
                Return ResourceManager.GetString("CSAC028f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC029s() As String
            Get
                Return ResourceManager.GetString("CSAC029s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC030s() As String
            Get
                Return ResourceManager.GetString("CSAC030s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC031f() As String
            Get
                Return ResourceManager.GetString("CSAC031f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC032f() As String
            Get
                Return ResourceManager.GetString("CSAC032f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC033f() As String
            Get
                Return ResourceManager.GetString("CSAC033f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC034f() As String
            Get
                Return ResourceManager.GetString("CSAC034f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC035f() As String
            Get
                Return ResourceManager.GetString("CSAC035f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC036f() As String
            Get
                Return ResourceManager.GetString("CSAC036f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC037f() As String
            Get
                Return ResourceManager.GetString("CSAC037f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC038s() As String
            Get
                Return ResourceManager.GetString("CSAC038s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC039f() As String
            Get
                Return ResourceManager.GetString("CSAC039f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC040f() As String
            Get
                Return ResourceManager.GetString("CSAC040f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC041f() As String
            Get
                Return ResourceManager.GetString("CSAC041f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC042s() As String
            Get
                Return ResourceManager.GetString("CSAC042s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC043s() As String
            Get
                Return ResourceManager.GetString("CSAC043s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC044s() As String
            Get
                Return ResourceManager.GetString("CSAC044s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC045s() As String
            Get
                Return ResourceManager.GetString("CSAC045s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC046s() As String
            Get
                Return ResourceManager.GetString("CSAC046s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC047f() As String
            Get
                Return ResourceManager.GetString("CSAC047f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC048f() As String
            Get
                Return ResourceManager.GetString("CSAC048f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC049f() As String
            Get
                Return ResourceManager.GetString("CSAC049f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC050f() As String
            Get
                Return ResourceManager.GetString("CSAC050f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC051f() As String
            Get
                Return ResourceManager.GetString("CSAC051f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC052s() As String
            Get
                Return ResourceManager.GetString("CSAC052s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC053s() As String
            Get
                Return ResourceManager.GetString("CSAC053s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC054s() As String
            Get
                Return ResourceManager.GetString("CSAC054s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC055f() As String
            Get
                Return ResourceManager.GetString("CSAC055f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC056f() As String
            Get
                Return ResourceManager.GetString("CSAC056f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC057f() As String
            Get
                Return ResourceManager.GetString("CSAC057f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC058f() As String
            Get
                Return ResourceManager.GetString("CSAC058f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC059f() As String
            Get
                Return ResourceManager.GetString("CSAC059f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC060f() As String
            Get
                Return ResourceManager.GetString("CSAC060f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC061f() As String
            Get
                Return ResourceManager.GetString("CSAC061f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC062f() As String
            Get
                Return ResourceManager.GetString("CSAC062f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC063f() As String
            Get
                Return ResourceManager.GetString("CSAC063f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC064f() As String
            Get
                Return ResourceManager.GetString("CSAC064f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC065f() As String
            Get
                Return ResourceManager.GetString("CSAC065f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC066f() As String
            Get
                Return ResourceManager.GetString("CSAC066f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC067f() As String
            Get
                Return ResourceManager.GetString("CSAC067f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC068f() As String
            Get
                Return ResourceManager.GetString("CSAC068f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC069s() As String
            Get
                Return ResourceManager.GetString("CSAC069s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC070f() As String
            Get
                Return ResourceManager.GetString("CSAC070f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC071f() As String
            Get
                Return ResourceManager.GetString("CSAC071f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC072f() As String
            Get
                Return ResourceManager.GetString("CSAC072f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC073f() As String
            Get
                Return ResourceManager.GetString("CSAC073f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC074f() As String
            Get
                Return ResourceManager.GetString("CSAC074f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC075f() As String
            Get
                Return ResourceManager.GetString("CSAC075f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC076f() As String
            Get
                Return ResourceManager.GetString("CSAC076f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC077s() As String
            Get
                Return ResourceManager.GetString("CSAC077s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC078f() As String
            Get
                Return ResourceManager.GetString("CSAC078f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC079s() As String
            Get
                Return ResourceManager.GetString("CSAC079s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC080f() As String
            Get
                Return ResourceManager.GetString("CSAC080f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC081f() As String
            Get
                Return ResourceManager.GetString("CSAC081f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC082s() As String
            Get
                Return ResourceManager.GetString("CSAC082s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC083f() As String
            Get
                Return ResourceManager.GetString("CSAC083f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC084f() As String
            Get
                Return ResourceManager.GetString("CSAC084f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC085f() As String
            Get
                Return ResourceManager.GetString("CSAC085f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC086f() As String
            Get
                Return ResourceManager.GetString("CSAC086f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC087f() As String
            Get
                Return ResourceManager.GetString("CSAC087f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC088s() As String
            Get
                Return ResourceManager.GetString("CSAC088s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC089f() As String
            Get
                Return ResourceManager.GetString("CSAC089f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC096f() As String
            Get
                Return ResourceManager.GetString("CSAC096f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC101s() As String
            Get
                Return ResourceManager.GetString("CSAC101s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAC102f() As String
            Get
                Return ResourceManager.GetString("CSAC102f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAD001f() As String
            Get
                Return ResourceManager.GetString("CSAD001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAD002f() As String
            Get
                Return ResourceManager.GetString("CSAD002f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAD003f() As String
            Get
                Return ResourceManager.GetString("CSAD003f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAD004f() As String
            Get
                Return ResourceManager.GetString("CSAD004f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAD005f() As String
            Get
                Return ResourceManager.GetString("CSAD005f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAD006f() As String
            Get
                Return ResourceManager.GetString("CSAD006f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAE001f() As String
            Get
                Return ResourceManager.GetString("CSAE001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAE002s() As String
            Get
                Return ResourceManager.GetString("CSAE002s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAE003f() As String
            Get
                Return ResourceManager.GetString("CSAE003f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAF001f() As String
            Get
                Return ResourceManager.GetString("CSAF001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAF002f() As String
            Get
                Return ResourceManager.GetString("CSAF002f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAF003f() As String
            Get
                Return ResourceManager.GetString("CSAF003f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAF004f() As String
            Get
                Return ResourceManager.GetString("CSAF004f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAF005s() As String
            Get
                Return ResourceManager.GetString("CSAF005s", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CSAG001f() As String
            Get
                Return ResourceManager.GetString("CSAG001f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Gbl015f() As String
            Get
                Return ResourceManager.GetString("Gbl015f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Gbl016f() As String
            Get
                Return ResourceManager.GetString("Gbl016f", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Gbl017f() As String
            Get
                Return ResourceManager.GetString("Gbl017f", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
