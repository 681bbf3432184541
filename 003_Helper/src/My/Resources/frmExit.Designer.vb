Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The resources of frmExit ("Helper.My.Resources.frmExit").
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module frmExit

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Helper.My.Resources.frmExit", GetType(frmExit).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Yes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Yes"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property No() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("No"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
