Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SSPRMaint.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property jalremex_self_service_logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("jalremex_self_service_logo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MT001s() As String
            Get
                Return ResourceManager.GetString("MT001s")
            End Get
        End Property

        Friend ReadOnly Property MT002f() As String
            Get
                Return ResourceManager.GetString("MT002f")
            End Get
        End Property

        Friend ReadOnly Property MT003s() As String
            Get
                Return ResourceManager.GetString("MT003s")
            End Get
        End Property

        Friend ReadOnly Property MT004f() As String
            Get
                Return ResourceManager.GetString("MT004f")
            End Get
        End Property

        Friend ReadOnly Property MT005f() As String
            Get
                Return ResourceManager.GetString("MT005f")
            End Get
        End Property
    End Module
End Namespace
