Namespace My.Resources

    ''' <summary>
    ''' The program's images, read from Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ConfigurationTool.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property _stop() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_stop")
            End Get
        End Property

        Friend ReadOnly Property go() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("go")
            End Get
        End Property

        Friend ReadOnly Property wait24trans() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("wait24trans")
            End Get
        End Property

        Friend ReadOnly Property led_circle_red_svg_hi() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("led_circle_red_svg_hi")
            End Get
        End Property

        Friend ReadOnly Property led_circle_yellow_svg_hi() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("led_circle_yellow_svg_hi")
            End Get
        End Property

        Friend ReadOnly Property led_circle_green_svg_hi() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("led_circle_green_svg_hi")
            End Get
        End Property

        Friend ReadOnly Property led_circle_grey_svg() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("led_circle_grey_svg")
            End Get
        End Property

        Friend ReadOnly Property gauge_bar() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("gauge_bar")
            End Get
        End Property

        Friend ReadOnly Property gauge_display() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("gauge_display")
            End Get
        End Property

        Friend ReadOnly Property OLED2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("OLED2")
            End Get
        End Property

        Friend ReadOnly Property WBFS_HALF() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("WBFS_HALF")
            End Get
        End Property

        Friend ReadOnly Property GALRILOR_electronics_transparent_opq2() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("GALRILOR_electronics_transparent_opq2")
            End Get
        End Property

        Friend ReadOnly Property _0_500_H2O_Flow_Black_Face() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_0_500_H2O_Flow_Black_Face")
            End Get
        End Property

        Friend ReadOnly Property _0_500_H2O_Flow_White_Face() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_0_500_H2O_Flow_White_Face")
            End Get
        End Property

        Friend ReadOnly Property _0_1000_H2O_Flow_Black_Face_() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_0_1000_H2O_Flow_Black_Face_")
            End Get
        End Property

        Friend ReadOnly Property _0_1000_H2O_Flow_White_Face_() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_0_1000_H2O_Flow_White_Face_")
            End Get
        End Property

        Friend ReadOnly Property _0_100_INJ__White_Faceplate() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_0_100_INJ__White_Faceplate")
            End Get
        End Property

        Friend ReadOnly Property _0_100_INJ__Black_Faceplate() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_0_100_INJ__Black_Faceplate")
            End Get
        End Property

    End Module

End Namespace
