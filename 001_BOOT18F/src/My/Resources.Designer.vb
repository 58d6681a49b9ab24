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
                    resourceMan = New Global.System.Resources.ResourceManager("BOOT_18F.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Backup() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Backup", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BackupEseguito() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BackupEseguito", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Backup_Abort() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Backup_Abort", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Backup_New() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Backup_New", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bandiera_a_scacchi() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Bandiera_a_scacchi", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_OK_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_OK_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_Read_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_Read_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_backupOK_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_backupOK_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_backup_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_backup_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_backupfallito_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_backupfallito_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_error_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_error_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_flashOK_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_flashOK_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_flash_rossa() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_flash_rossa", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_interrogativa_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_interrogativa_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_view_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_view_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU_warning_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU_warning_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Confronta() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Confronta", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FileClose() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FileClose", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_Error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_Error", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_Error_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_Error_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_OK_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_OK_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_Read_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_Read_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_backupOK_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_backupOK_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_backup_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_backup_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_backupfallito_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_backupfallito_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_flashOK_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_flashOK_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_flash_rossa() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_flash_rossa", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_interrogativa_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_interrogativa_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_view_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_view_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory_warning_Verde() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory_warning_Verde", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property activityanimation_200() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("activityanimation_200", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property check2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("check2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cpu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cpu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cpu_connection() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cpu_connection", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cpu_stop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cpu_stop", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_error", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_find() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_find", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_ok() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_ok", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_plain() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_plain", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_view() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_view", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_warning() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_warning", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property flash() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("flash", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder_out() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder_out", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
