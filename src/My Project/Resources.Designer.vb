Namespace My.Resources

    '組み込みの画像を読み出します。
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("tomatokei.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property shima2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shima2"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
