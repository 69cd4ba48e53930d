Namespace My.Resources

    ''' <summary>The images of Resources.resx.</summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Mentori.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property NCsoft_for_Machineshop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NCsoft_for_Machineshop"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property 現場で使う() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("現場で使う"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ObdeNo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ObdeNo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AngMenBall() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AngMenBall"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AngMenRadius() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AngMenRadius"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ball30m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Ball30m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Radius50m() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Radius50m"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RCmenBall2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RCmenBall2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RCmenballL2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RCmenballL2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RMentoriBallL2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RMentoriBallL2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RmenBall2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RmenBall2"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
