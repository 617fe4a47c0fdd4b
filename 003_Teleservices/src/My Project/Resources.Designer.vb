'------------------------------------------------------------------------------
' Resources of the library (My Project/Resources.resx), read through My.Resources.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Teleservices.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property lectQrCode() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lectQrCode"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property courrier_image_animee_0020() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("courrier_image_animee_0020"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
