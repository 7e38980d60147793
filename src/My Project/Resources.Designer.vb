Namespace My.Resources
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("FillInBlankMaker.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property License() As Byte()
            Get
                Return CType(ResourceManager.GetObject("License"), Byte())
            End Get
        End Property

        Friend ReadOnly Property 打开() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("打开"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 清除() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("清除"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 添加() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("添加"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 格式_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("格式_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wx"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
