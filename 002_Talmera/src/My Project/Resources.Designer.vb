'------------------------------------------------------------------------------
' Ressources du programme (My Project/Resources.resx), lues par My.Resources.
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
                    resourceMan = New Global.System.Resources.ResourceManager("Talmera.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property metadataIconPetit2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("metadataIconPetit2"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
