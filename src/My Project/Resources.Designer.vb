Namespace My.Resources

    'BLANK PLACEHOLDER IMAGES OF THE RELATION TOOLSTRIP'S LABEL
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New Global.System.Resources.ResourceManager("___zalroto.Resources", GetType(Resources).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        Friend ReadOnly Property frecce02bn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frecce02bn"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frecce02ani() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("frecce02ani"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
