Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The resources of frmUpdating ("Helper.My.Resources.frmUpdating").
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module frmUpdating

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Helper.My.Resources.frmUpdating", GetType(frmUpdating).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Cancel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cancel"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
