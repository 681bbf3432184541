Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The resources of the default image and icon that frmExit takes ("Helper.My.Resources.frmLanguages").
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module frmLanguages

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Helper.My.Resources.frmLanguages", GetType(frmLanguages).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property DefaultImage() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DefaultImage"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DefaultIcon() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("DefaultIcon"), System.Drawing.Icon)
            End Get
        End Property

    End Module
End Namespace
