Namespace My.Resources

    ''' <summary>
    ''' The program's images: demo, the stamp drawn on trial frames, and _2, Main's picture.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ReverseIt.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property demo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("demo"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
