' Sets up the main window and sends toolbar clicks to routines elsewhere in this partial class. On
' load it sets the title, adds a skin control, sizes and centers the form, then calls
' CreaPortaSeriale and Disponi_Tutto in that order. Each resize stacks the controls from the top
' down, with each position taken from the one placed before it. Closing the form ends the whole
' process.
Imports Skinner

Partial Public Class Form_Boot_18F
    Inherits System.Windows.Forms.Form

    Private Sub Form_Boot_18F_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------
        '         Load   Load   Load   Load   Load   Load   Load        
        '----------------------------------------------------------------
        Me.Text = "Boot 18F " + My.Application.Info.Version.ToString + " - For packaged version 01 and lower"

        'Load Skinner
        Dim myFormSkin As New Skinner.FormSkin
        ' The skin is created and added before the form is sized, because the form height below is
        ' 480 plus the skin's height; for example, a 30-pixel skin gives 510.
        Me.Controls.Add(myFormSkin)
        myFormSkin.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        Me.Width = 640
        Me.Height = 480 + myFormSkin.Height
        Me.CenterToScreen()

        'Creazione Porta Seriale
        CreaPortaSeriale()

        'Disposizione dei componenti/controlli a seconda dello step
        Disponi_Tutto()

    End Sub


    ''' <summary>
    ''' Layout is skipped while minimized, because the client size is then near zero and the widths
    ''' taken from it would go negative.
    ''' </summary>
    Private Sub Form_Boot_18F_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        '----------------------------------------------------------------
        '     Resize    Resize    Resize    Resize    Resize            
        '----------------------------------------------------------------

        If Me.WindowState <> FormWindowState.Minimized Then
            'Setup controlli
            Text_NomeFile.Top = 2
            Text_NomeFile.Left = 2
            ' With Left at 2, this width puts the box's right edge 2 pixels past the client area;
            ' for example, a client width of 624 gives a width of 622.
            Text_NomeFile.Width = Me.ClientSize.Width - 2
            Text_NomeFile.Height = 20

            SplitContainer1.Left = Text_NomeFile.Left
            ' The split container starts 2 pixels below the 20-pixel name box, so its top is 2 +
            ' 20 + 2 = 24.
            SplitContainer1.Top = Text_NomeFile.Top + Text_NomeFile.Height + 2
            SplitContainer1.Width = Text_NomeFile.Width
            SplitContainer1.SplitterWidth = 1
            ' CInt rounds halves to even, so a width of 623 gives 311.5, which becomes a splitter
            ' distance of 312.
            SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2)

            SplitContainer1.Height = Me.ClientSize.Height - SplitContainer1.Top

            'Dimensiona le immagini
            Call Posiziona_Immagini()

            'Dimensiona i labels
            LB_FileStatus.Height = Text_NomeFile.Height
            ' The label sits right above File_PictureBox and reads its Top, so this must come
            ' after Posiziona_Immagini has placed the images.
            LB_FileStatus.Top = File_PictureBox.Top - LB_FileStatus.Height
            ' A visible file toolbar takes a 64-pixel strip on the label's left, so the label
            ' moves right and narrows by 64.
            If ToolStripFile.Visible = True Then
                LB_FileStatus.Left = 64
                LB_FileStatus.Width = SplitContainer1.Panel1.ClientSize.Width - 64
            Else
                LB_FileStatus.Left = 0
                LB_FileStatus.Width = SplitContainer1.Panel1.ClientSize.Width
            End If
            LB_DeviceStatus.Height = LB_FileStatus.Height
            LB_DeviceStatus.Top = LB_FileStatus.Top
            LB_DeviceStatus.Left = 0
            ' The device label stays at Left 0 and instead loses 64 pixels on its right when the
            ' device toolbar shows.
            If ToolStripDevice.Visible = True Then
                LB_DeviceStatus.Width = SplitContainer1.Panel2.ClientSize.Width - 64
            Else
                LB_DeviceStatus.Width = SplitContainer1.Panel2.ClientSize.Width
            End If

            'Dimensiona le progress bar del Device
            PROGBAR_Device.Height = 20
            ' The progress bar sits just above the device label and copies its width, so it must
            ' follow the label's sizing.
            PROGBAR_Device.Top = LB_DeviceStatus.Top - PROGBAR_Device.Height
            PROGBAR_Device.Left = 0
            PROGBAR_Device.Width = LB_DeviceStatus.Width

            'Dimensiona i DataGridViews
            Call Setup_DataGridView(DGrid_File, 1)
            Call Setup_DataGridView(DGrid_Device, 2)
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub Form_Boot_18F_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '----------------------------------------------------------------
        '     Closed     Closed     Closed     Closed     Closed        
        '----------------------------------------------------------------
        End
    End Sub



    Private Sub TSB_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_Open.Click
        '----------------------------------------------------------------
        '        Open    Open    Click  Open   Click  Open   Click  
        '----------------------------------------------------------------
        If TSB_Open.Text = "Open XML File" Then
            Call Apri_File_XML()
        Else
            'Disposizione dei componenti/controlli a seconda dello step
            Call Disponi_Tutto()
        End If
    End Sub


    ''' <summary>
    ''' The update, verify and backup buttons pass straight to their routines with no state checks
    ''' here.
    ''' </summary>
    Private Sub TSB_UpdateAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_UpdateAll.Click
        '----------------------------------------------------------------
        '    UpdateAll  UpdateAll  UpdateAll  UpdateAll  UpdateAll     
        '----------------------------------------------------------------

        Call UpdateAll()

    End Sub

    Private Sub TSB_VerifyAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_VerifyAll.Click
        '----------------------------------------------------------------
        '   VerifyAll   VerifyAll   VerifyAll   VerifyAll   VerifyAll    
        '----------------------------------------------------------------
        Call Verify_All()

    End Sub
    Private Sub TSB_Connect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_Connect.Click
        '----------------------------------------------------------------
        '   Connect   Connect   Connect   Connect   Connect  Connect    
        '----------------------------------------------------------------

        'Se sto attivando la modalita di conneio richiedo la connessione
        '---------------------------------------------------------------
        If F_Richiesta_Connessione = False Then
            F_Richiesta_Connessione = True
        Else
            F_Richiesta_Connessione = False
        End If
        TSB_Connect.Enabled = False


        Call Connetti_Disconnetti_Device()

    End Sub
    Private Sub TSB_Backup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSB_Backup.Click
        '----------------------------------------------------------------
        '    Backup  Backup  Backup  Backup  Backup  Backup    
        '----------------------------------------------------------------
        Call Backup_All()
    End Sub

End Class
