Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Clase de recurso fuertemente tipado para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Facturacion_E.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property logopaypal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logopaypal"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property regedit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("regedit"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property whatsapp_peq() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("whatsapp_peq"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
