Namespace My.Resources

    'This class was written for Images.resx as the resource designer would generate it.
    Friend Class Images

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WDTVMovieDBGenerator.Images", GetType(Images).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property shade() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shade", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property clock() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clock", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property favorite() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("favorite", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property HD_1080P_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HD_1080P_1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property DTS_white() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DTS_white", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
