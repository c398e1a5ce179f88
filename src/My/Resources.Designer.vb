Namespace My.Resources

    ''' <summary>
    ''' The strongly typed resources of My/Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("yLend2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property yLend2Splash() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("yLend2Splash"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
