Namespace My.Resources

    'Strongly typed access to the images in Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BY11250_Instrument.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Cannon_9p_64_01() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cannon_9p_64_01", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Rete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Rete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Sfuma_Blu_01R() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Sfuma_Blu_01R", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sign_stop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sign_stop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property signal_flag_checkered() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("signal_flag_checkered", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
