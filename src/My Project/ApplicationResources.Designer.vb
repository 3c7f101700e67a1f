Option Strict On
Option Explicit On

Namespace My.Resources

    ' Strongly typed access to ApplicationResources.resx (manifest G5_Host.ApplicationResources).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module ApplicationResources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("G5_Host.ApplicationResources", GetType(ApplicationResources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property cross() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cross"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tick() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tick"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
