Namespace My.Resources

    '''<summary>
    '''  The project's pictures (My Project\Resources.resx), looked up by name.
    '''</summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PassKariTrial.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property BackGround2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BackGround2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BackGround3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BackGround3"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
