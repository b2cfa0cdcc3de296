Namespace My.Resources

    'このクラスは Resources.resx から、使われるリソースだけを読み出す厳密に型指定されたモジュールです。
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("VoiceCode.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property arrow_undo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_undo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_redo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_redo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cut", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_white_copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("page_white_copy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paste_plain() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paste_plain", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property page_white() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("page_white", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder_page_white() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder_page_white", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
