' Works as a launcher form: each button hides the form, starts one external tool, and waits for it
' to finish before showing the form again. Most tools are started by handing a tool name and an
' argument string to Program.Main; the hercules terminal is started directly from the application
' folder. The wait is a polling loop on the UI thread that pumps messages and sleeps 50 ms per
' pass, until no process with that tool's name is left. Loading sets up the title, the skin and
' the button tooltips. Closing stops the genset process if it is still running, then ends the
' whole application.
Imports System
Imports System.Drawing
Imports System.Threading
Imports Skinner
Imports System.Text
Public Class Form_Selector

    'Process genset e terminalino
    Dim gensetprocess As MyProcess

#Region "Form_Load & Resize & FormClosed"

    ''' <summary>
    ''' Controls and tooltips are created first, then the layout pass runs over them.
    ''' </summary>
    Private Sub Form_Selector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CreaControlliUser()
        Disponi_Tutto_User()
    End Sub

    Private Sub Form_Selector_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Resize_Controlli_Utente()
    End Sub
    
    ''' <summary>
    ''' Runs after the form is gone, so only cleanup happens here.
    ''' </summary>
    Private Sub Form_Selector_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        
        'Salvataggio delle impostazioni dell' utente
        User_Savesettings()

        'Truccaccio temporaneo per chiudere il Terminale...
        If Not ((gensetprocess Is Nothing)) Then
            ' HasExited is checked first, so Stop is called only on a process that is still
            ' running.
            If gensetprocess.HasExited = False Then
                gensetprocess.Stop()
            End If
        End If

        'Chiudo completamente l" app
        End

    End Sub

#End Region

#Region "Button Handlers"
    ''' <summary>
    ''' Opens the configuration editor in config mode. The editor-parameters button starts the same
    ''' tool in edit mode.
    ''' </summary>
    Private Sub BTN_GSM_Config_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_GSM_Config.Click

        ' The form stays hidden for the whole time the tool runs, so the user can't start a second
        ' tool from it.
        Me.Visible = False

        Dim strArgs As String
        strArgs = ("/lang=" & "it" & " " & "/mode=" & "config")

        ' The arguments come out as "/lang=it /mode=config". The language is fixed here, not read
        ' from a setting.
        Program.Main("BY11250_Config_Editor", strArgs)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            ' DoEvents lets the hidden form keep handling window messages, and the sleep limits
            ' polling to about twenty checks per second. After the tool exits, the form comes back
            ' within roughly one 50 ms pass.
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            ' The lookup is by process name without ".exe", so any running instance with that name
            ' keeps the loop waiting, including one not started by this form. If the tool never
            ' appears, for example because it failed to start, the first check finds zero
            ' processes and the form reappears after about 50 ms.
            proc = System.Diagnostics.Process.GetProcessesByName("BY11250_Config_Editor")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True

        ' Setting TopMost on and then straight off brings the form back to the front without
        ' leaving it always on top.
        TopMost = True
        TopMost = False

    End Sub

    ''' <summary>
    ''' Follows the same hide, launch, poll and restore steps with an empty argument string. The
    ''' tool name passed to Program.Main must match the name polled below, or the form either
    ''' reappears at once or keeps waiting.
    ''' </summary>
    Private Sub BTN_GSM_Terminal_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_GSM_Terminal.Click

        Me.Visible = False

        Dim strArgs As String
        strArgs = ("")

        Program.Main("GSM_Commander", strArgs)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            proc = System.Diagnostics.Process.GetProcessesByName("GSM_Commander")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True
        TopMost = True
        TopMost = False

    End Sub

    ''' <summary>
    ''' Launches the firmware updater with no arguments and waits on the same process name it passed
    ''' in.
    ''' </summary>
    Private Sub BTN_FirmwareUpdater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_FirmwareUpdater.Click

        Me.Visible = False

        Dim strArgs As String
        strArgs = ("")

        Program.Main("BOOT_18F", strArgs)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            proc = System.Diagnostics.Process.GetProcessesByName("BOOT_18F")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True
        TopMost = True
        TopMost = False

    End Sub

    ''' <summary>
    ''' Launches the Modbus tool with no arguments and waits on the same process name it passed in.
    ''' </summary>
    Private Sub BTN_ModbusMonitor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ModbusMonitor.Click

        Me.Visible = False

        Dim strArgs As String
        strArgs = ("")

        Program.Main("Modbus_Communicator", strArgs)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            proc = System.Diagnostics.Process.GetProcessesByName("Modbus_Communicator")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True
        TopMost = True
        TopMost = False

    End Sub

    ''' <summary>
    ''' Launches the instrument program with no arguments and waits on the same process name it
    ''' passed in.
    ''' </summary>
    Private Sub BTN_Strumento_BY11250_Click(sender As System.Object, e As System.EventArgs) Handles BTN_Strumento_BY11250.Click

        Me.Visible = False

        Dim strArgs As String
        strArgs = ("")

        Program.Main("BY11250_Instrument", strArgs)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            proc = System.Diagnostics.Process.GetProcessesByName("BY11250_Instrument")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True
        TopMost = True
        TopMost = False

    End Sub

    ''' <summary>
    ''' Starts the executable directly from the folder the application runs from, without going
    ''' through Program.Main.
    ''' </summary>
    Private Sub BTN_HWGROUP_Terminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_HWGROUP_Terminal.Click

        Me.Visible = False

        Dim percorso As String
        percorso = My.Application.Info.DirectoryPath

        Dim Genset_To_Run As String
        Genset_To_Run = (percorso & "\hercules_3-2-8.exe")

        ' The path is built by joining the folder and a backslash, so it assumes a Windows-style
        ' path.
        Diagnostics.Process.Start(Genset_To_Run)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            ' The polled name is the file name minus its ".exe", which is how GetProcessesByName
            ' identifies processes.
            proc = System.Diagnostics.Process.GetProcessesByName("hercules_3-2-8")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True

        TopMost = True
        TopMost = False

    End Sub

    ''' <summary>
    ''' Same editor as the config button, but the arguments come out as "/lang=it /mode=edit".
    ''' </summary>
    Private Sub BTN_Editor_Param_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Editor_Param.Click

        Me.Visible = False

        Dim strArgs As String
        strArgs = ("/lang=" & "it" & " " & "/mode=" & "edit")

        Program.Main("BY11250_Config_Editor", strArgs)

        'aspetto finchè NON ci sono processi aperti
        While (1 = 1)

            'aspetto max 50 ms
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)

            'vedo se sono rimasti processi attivi...
            Dim proc() As Process
            proc = System.Diagnostics.Process.GetProcessesByName("BY11250_Config_Editor")
            If proc.Length = 0 Then
                Exit While
            End If

        End While

        Me.Visible = True
        TopMost = True
        TopMost = False

    End Sub


#End Region

#Region "Create & Disponi"

    Private Sub Resize_Controlli_Utente()

    End Sub

    Private Sub Disponi_Tutto_User()

    End Sub

    ''' <summary>
    ''' Sets the window title from the assembly's title and its four-part version, joined by " - ".
    ''' </summary>
    Private Sub CreaControlliUser()

        ' *** Titolo *** 
        Me.Text = My.Application.Info.Title & " - " & My.Application.Info.Version.ToString

        ' *** Attivazione SKINNER ***
        Dim newSkinner As New FormSkin

        With newSkinner
            ' The skin control is added to the form before its font is set, so it is already
            ' attached when the font is applied.
            Me.Controls.Add(newSkinner)
            .Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        End With

        ' *** Centro lo schermo *** 
        CenterToScreen()

        'BTN_FirmwareUpdater
        Dim ttp_000_Progs_Launcher As String
        ' Each tooltip text is looked up by key from the launcher's message resources. Each button
        ' gets its own ToolTip component.
        ttp_000_Progs_Launcher = _MAIN_Application.Messaggi_Progs_Launcher.GetString("TTIP_000_Btn_Firmware_Update")
        ToolTip_FWUpdate.SetToolTip(BTN_FirmwareUpdater, ttp_000_Progs_Launcher)
        ' ShowAlways lets the tooltip appear even when the form is not the active window.
        ToolTip_FWUpdate.ShowAlways = True

        'BTN_GSM_Config
        Dim ttp_001_Progs_Launcher As String
        ttp_001_Progs_Launcher = _MAIN_Application.Messaggi_Progs_Launcher.GetString("TTIP_001_Btn_Online_Configurator")
        ToolTip_Configurator.SetToolTip(BTN_GSM_Config, ttp_001_Progs_Launcher)
        ToolTip_Configurator.ShowAlways = True

        'Editor_param
        Dim ttp_002_Progs_Launcher As String
        ttp_002_Progs_Launcher = _MAIN_Application.Messaggi_Progs_Launcher.GetString("TTIP_002_Btn_Offline_Configurator_Editor")
        ToolTip_Editor.SetToolTip(BTN_Editor_Param, ttp_002_Progs_Launcher)
        ToolTip_Editor.ShowAlways = True

        'BTN_ModbusMonitor
        Dim ttp_003_Progs_Launcher As String
        ttp_003_Progs_Launcher = _MAIN_Application.Messaggi_Progs_Launcher.GetString("TTIP_003_Btn_Modbus_Monitor")
        ToolTip_Modbus.SetToolTip(BTN_ModbusMonitor, ttp_003_Progs_Launcher)
        ToolTip_Modbus.ShowAlways = True

        'BTN_GSM_Terminal
        Dim ttp_004_Progs_Launcher As String
        ttp_004_Progs_Launcher = _MAIN_Application.Messaggi_Progs_Launcher.GetString("TTIP_004_Btn_GSM_Direct_Monitor")
        ToolTip_DirectGSM.SetToolTip(BTN_GSM_Terminal, ttp_004_Progs_Launcher)
        ToolTip_DirectGSM.ShowAlways = True

        'BTN_HWGROUP_Terminal
        Dim ttp_005_Progs_Launcher As String
        ttp_005_Progs_Launcher = _MAIN_Application.Messaggi_Progs_Launcher.GetString("TTIP_005_Btn_HW_Terminal")
        ToolTip_HWTerminal.SetToolTip(BTN_HWGROUP_Terminal, ttp_005_Progs_Launcher)
        ToolTip_HWTerminal.ShowAlways = True

    End Sub
#End Region


#Region "Save Sett"
    Private Sub User_Savesettings()

    End Sub
#End Region


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' sender is read late-bound, so this needs Option Strict Off; the label's visible text is
        ' the address handed to the shell.
        ' Mono does not hand a URL to the desktop's opener by itself: there it goes to xdg-open.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then System.Diagnostics.Process.Start("xdg-open", sender.text) Else System.Diagnostics.Process.Start(sender.text)
    End Sub
End Class
