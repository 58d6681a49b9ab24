Imports System.IO.Ports

''' <summary>
''' The config-mode main form: the port and bitrate (My.Settings), the connection to the device's
''' bootloader with its version poll, the device information, the LEDs and messages on the status
''' bar, each group's dialog on the device, and MemoryControl_Form when /mc is given.
''' </summary>
Public Class Form_Terminal

    ''' <summary>
    ''' Each LED has an Off and an On colour, and Load paints all three LEDs with their Off colour.
    ''' </summary>
    Public LedColor_TX_Off As Color = Color.Olive
    Public LedColor_TX_On As Color = Color.Yellow
    Public LedColor_RX_Off As Color = Color.DarkGreen
    Public LedColor_RX_On As Color = Color.GreenYellow
    Public LedColor_ERR_Off As Color = Color.DarkRed
    Public LedColor_ERR_On As Color = Color.Red

    Private Sub Form_Terminal_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' AutoSize is turned off so the fixed 30-pixel width holds whatever the text, giving the
        ' three LEDs equal bordered boxes.
        For Each Led As ToolStripStatusLabel In {Led_TX, Led_RX, Led_ERR}
            Led.AutoSize = False
            Led.Width = 30
            Led.BorderSides = ToolStripStatusLabelBorderSides.All
        Next
        Led_TX.Text = "TX"
        Led_RX.Text = "RX"
        Led_ERR.Text = "ERR"
        Led_TX.BackColor = LedColor_TX_Off
        Led_RX.BackColor = LedColor_RX_Off
        Led_ERR.BackColor = LedColor_ERR_Off
        Status_Message.Spring = True
        Status_Message.TextAlign = ContentAlignment.MiddleLeft
        ' Spring lets the message label take all the status bar width the three LEDs leave, so it
        ' sits after them at the right.
        BarraDiStato.Items.AddRange({Led_TX, Led_RX, Led_ERR, Status_Message})

        ' The port list holds only the ports present when the form loads, but Text is set from the
        ' saved setting even if that port is not among them.
        Combo_SelCOM.Items.AddRange(SerialPort.GetPortNames())
        Combo_SelCOM.Text = My.Settings.PortaCOM
        Combo_Bitrate.SelectedItem = My.Settings.Bitrate

        ' The buttons are built here but stay disabled until a device is connected, when the
        ' connect handler enables them.
        ButtonsPanel = Panel_Pulsanti
        Me.Controls.Add(Prepara_Griglie())
        Me.Controls("TabControl_Valori").BringToFront()
        If Setup_Resources() = False Then Exit Sub
        Prepara_Pulsanti()
        ButtonsPanel.Enabled = False
    End Sub

    Private Sub Form_Terminal_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The timer is stopped before the port is closed, and the port is closed only if a
        ' connection was ever attempted; settings are saved before End stops the program.
        TimerPrincipale.Stop()
        If _serialPort IsNot Nothing Then _serialPort.Close()
        My.Settings.Save()
        End
    End Sub

    Private Sub Combo_SelCOM_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Combo_SelCOM.TextChanged
        ' Each change goes to My.Settings at once, and it reaches disk only through the Save on
        ' close.
        My.Settings.PortaCOM = Combo_SelCOM.Text
    End Sub

    Private Sub Combo_Bitrate_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Combo_Bitrate.SelectedIndexChanged
        ' With no item selected CStr gives an empty string, and the CInt at connect then throws
        ' inside the Try and is shown as an error.
        My.Settings.Bitrate = CStr(Combo_Bitrate.SelectedItem)
    End Sub

    'Connette (o, se già in corso, interrompe la connessione con) il dispositivo
    Private Sub ConnettiToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ConnettiToolStripButton.Click
        ' The same button both connects and disconnects, according to whether the port is open.
        If _serialPort IsNot Nothing AndAlso _serialPort.IsOpen Then
            Disconnetti()
            Exit Sub
        End If
        Try
            ' A bad port name, a bitrate that is not a number or a failed Open all end in the
            ' message box, with no state changed yet.
            _serialPort = New SerialPort(My.Settings.PortaCOM, CInt(My.Settings.Bitrate), Parity.None, 8, StopBits.One)
            _serialPort.Open()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        MonoDataReceived.Start(_serialPort, Sub() _serialPort_DataReceived(_serialPort, Nothing))
        ConnettiToolStripButton.Text = "Disconnetti"
        F_Richiesta_Connessione = True
        Status_Message.Text = Messaggi_Globali.GetString("Str_009_Richiesta_accesso_dispositivo")
        ' Only a result of 1 counts as connected, and any other value closes the port again
        ' through Disconnetti.
        If Connetti_Device() <> 1 Then
            Disconnetti()
            Exit Sub
        End If
        F_Device_Connesso = True
        Status_Message.Text = Messaggi_Globali.GetString("Str_008_Dispositivo_connesso")
        ' The device information is set up first, then the parameters are read and shown, and only
        ' then are the buttons and the timer started.
        Setup_Device_Info()
        TextBox_DeviceInfo.Text = CStr(DeviceInfo)
        Leggi_Parametri()
        Aggiorna_Griglie()
        ButtonsPanel.Enabled = True
        TimerPrincipale.Interval = K_IntervalloTimerPrincipale
        TimerPrincipale.Start()
        If K_MemoryControl_Presente Then MemoryControl_Form.Show()
    End Sub

    ''' <summary>
    ''' This is only reached after a port object exists, since _serialPort.Close is called without a
    ''' Nothing check.
    ''' </summary>
    Private Sub Disconnetti()
        TimerPrincipale.Stop()
        F_Richiesta_Connessione = False
        F_Device_Connesso = False
        _serialPort.Close()
        ButtonsPanel.Enabled = False
        ConnettiToolStripButton.Text = "Connetti"
        Status_Message.Text = Messaggi_Globali.GetString("Str_007_Connessione_dispositivo_interrotta")
    End Sub

End Class
