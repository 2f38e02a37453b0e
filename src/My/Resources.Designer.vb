Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The project's images, read from Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("prendario.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function Imagen(ByVal nombre As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(nombre), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property redo_32() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("redo_32")
            End Get
        End Property

        Friend ReadOnly Property LM() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("LM")
            End Get
        End Property

        Friend ReadOnly Property fondito() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("fondito")
            End Get
        End Property

        Friend ReadOnly Property user() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("user")
            End Get
        End Property

        Friend ReadOnly Property add_32() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("add_32")
            End Get
        End Property

        Friend ReadOnly Property _1328296019_cur_dollar() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("_1328296019_cur_dollar")
            End Get
        End Property

        Friend ReadOnly Property _1328295919_doc_new() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("_1328295919_doc_new")
            End Get
        End Property

        Friend ReadOnly Property _1328637306_doc_export() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("_1328637306_doc_export")
            End Get
        End Property

        Friend ReadOnly Property _1328637360_shop_cart() As Global.System.Drawing.Bitmap
            Get
                Return Imagen("_1328637360_shop_cart")
            End Get
        End Property
    End Module
End Namespace
