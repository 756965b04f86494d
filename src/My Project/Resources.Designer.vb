Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("projAutoStartStop.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OpenCloseLogo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OpenCloseLogo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tools_orange() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tools_orange"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help_olive() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help_olive"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info_blue() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("info_blue"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exit_red() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exit_red"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Checked() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Checked"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
