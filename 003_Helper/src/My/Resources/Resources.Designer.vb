Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  å¼ºç±»åž‹èµ„æºç±»ï¼Œç”¨äºŽæŸ¥æ‰¾æœ¬åœ°åŒ–çš„å­—ç¬¦ä¸²ç­‰ã€‚
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Private resourceDict As New System.Collections.Generic.Dictionary(Of String, Object)
        
        '''<summary>
        '''  è¿”å›žæ­¤ç±»ä½¿ç”¨çš„ç¼“å­˜ ResourceManager å®žä¾‹ã€‚
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Helper.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  è¦†ç›–å½“å‰çº¿ç¨‹çš„ CurrentUICulture å±žæ€§ï¼Œæ–¹æ³•æ˜¯ä½¿ç”¨æ­¤ç±»å¯¹æ‰€æœ‰èµ„æºåº”ç”¨
        '''  è¯¥èµ„æºçš„å¼ºç±»åž‹èµ„æºæŸ¥æ‰¾ã€‚
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property app_progress_background() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("app_progress_background", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property app_progress_value() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("app_progress_value", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_4_blue() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_4_blue", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_4_white() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_4_white", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_close() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_close", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_min() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_min", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frm_bg_blank() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("frm_bg_blank", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property helper() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("helper") Then
                    resourceDict("helper") = ResourceManager.GetObject("helper", resourceCulture)
                End If
                Return CType(resourceDict("helper"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon_sina() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("icon_sina", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_tbcode() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("icon_tbcode", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icon_upgrade() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("icon_upgrade", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property quameVik() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("quameVik") Then
                    resourceDict("quameVik") = ResourceManager.GetObject("quameVik", resourceCulture)
                End If
                Return CType(resourceDict("quameVik"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update") Then
                    resourceDict("update") = ResourceManager.GetObject("update", resourceCulture)
                End If
                Return CType(resourceDict("update"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property frm_bg_blank_ringtone() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("frm_bg_blank_ringtone", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_close_ringtone() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_close_ringtone", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property app_ringtone_progress_value() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("app_ringtone_progress_value", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_4_red() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_4_red", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_4_white_ringtone() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_4_white_ringtone", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_min_ringtone() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("btn_min_ringtone", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ringtone() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("ringtone") Then
                    resourceDict("ringtone") = ResourceManager.GetObject("ringtone", resourceCulture)
                End If
                Return CType(resourceDict("ringtone"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property frm_bg_blank_ringtone_border() As System.Drawing.Bitmap
            Get
                Return CType(Global.quameVik.CoreReses.Skin.Instance().GetSkinBitmap("frm_bg_blank_ringtone_border", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property update0() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update0") Then
                    resourceDict("update0") = ResourceManager.GetObject("update0", resourceCulture)
                End If
                Return CType(resourceDict("update0"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update1() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update1") Then
                    resourceDict("update1") = ResourceManager.GetObject("update1", resourceCulture)
                End If
                Return CType(resourceDict("update1"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update2() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update2") Then
                    resourceDict("update2") = ResourceManager.GetObject("update2", resourceCulture)
                End If
                Return CType(resourceDict("update2"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update3() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update3") Then
                    resourceDict("update3") = ResourceManager.GetObject("update3", resourceCulture)
                End If
                Return CType(resourceDict("update3"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update4() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update4") Then
                    resourceDict("update4") = ResourceManager.GetObject("update4", resourceCulture)
                End If
                Return CType(resourceDict("update4"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update5() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update5") Then
                    resourceDict("update5") = ResourceManager.GetObject("update5", resourceCulture)
                End If
                Return CType(resourceDict("update5"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update6() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update6") Then
                    resourceDict("update6") = ResourceManager.GetObject("update6", resourceCulture)
                End If
                Return CType(resourceDict("update6"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property update7() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("update7") Then
                    resourceDict("update7") = ResourceManager.GetObject("update7", resourceCulture)
                End If
                Return CType(resourceDict("update7"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
