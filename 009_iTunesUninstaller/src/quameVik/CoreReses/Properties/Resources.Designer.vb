Option Strict On
Option Explicit On


Namespace quameVik.CoreReses.Properties


    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Class Resources

#Region "variable for Resource"
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        ''' <summary>
        ''' dictionary resource
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared resourceDict As New Dictionary(Of String, Object)
#End Region

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub


        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("quameVik.CoreReses.Properties.Resources", GetType(Resources).Assembly)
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
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property


        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property android_empty() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("android_empty", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property app_drop_bg() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("app_drop_bg", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property app_drop_bg_h() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("app_drop_bg_h", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property app_icon_57_white() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("app_icon_57_white", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property apple_empty() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("apple_empty", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property btn_4_blue() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("btn_4_blue", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property btn_4_white() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("btn_4_white", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property btn_close() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("btn_close", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property btn_setting() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("btn_setting", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property btn_size() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("btn_size", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property del_icon() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("del_icon", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property frm_bg_blank() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("frm_bg_blank", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property gif_loading_24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gif_loading_24", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend Shared ReadOnly Property quameVik() As System.Drawing.Icon
            Get
                If resourceDict.ContainsKey("quameVik") Then
                    Return CType(resourceDict.Item("quameVik"), System.Drawing.Icon)
                Else
                    resourceDict.Item("quameVik") = ResourceManager.GetObject("quameVik", resourceCulture)
                    Return CType(resourceDict.Item("quameVik"), System.Drawing.Icon)
                End If
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property repair_icon() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("repair_icon", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property reply_icon() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("reply_icon", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property summary_apprange() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("summary_apprange", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property summary_defaulticon() As System.Drawing.Bitmap
            Get
                Dim imgFile As System.Drawing.Bitmap = CType(Skin.Instance.GetSkinBitmap("summary_defaulticon", ResourceManager, resourceDict, resourceCulture), System.Drawing.Bitmap)
                Return imgFile
            End Get
        End Property
    End Class
End Namespace
