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
                    resourceMan = New Global.System.Resources.ResourceManager("BY11250_Config_Editor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Clessidra_00() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Clessidra_00", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Grafico_Soglie() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Grafico_Soglie", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
