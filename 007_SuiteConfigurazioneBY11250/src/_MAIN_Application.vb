Option Explicit On
Imports Skinner

Module _MAIN_Application
    Public Messaggi_Progs_Launcher As Resources.ResourceManager
    Private m As Threading.Mutex
    Public Language As String = "it"   'Definisce la lingua per l'interfaccia utente (in mancanza di indicazione si usa l'italiano).

    <STAThread()>
    Sub Main()
        Dim commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        commandLineArgs = My.Application.CommandLineArgs
        Dim sNuovaLingua As String = ""
        ' Each "/lang=" switch is matched without regard to case, and the last supported one wins.
        ' For example "/LANG=EN" gives "en", while an unsupported value leaves the earlier choice
        ' or Italian.
        For Each commandLine As String In My.Application.CommandLineArgs
            'Verifica se è stata richiesta una particolare lingua e, in caso
            'affermativo, verifica se tale lingua è supportata (attualmente
            'sono riconosciute "en" per la lingua inglese e "it" per quella
            'italiana). Se il parametro non è specificato oppure è una lingua non
            'prevista, sarà utilizzata la lingua italiana.
            Const ArgomentoSceltaLingua As String = "/lang="
            If commandLine.ToLower.StartsWith(ArgomentoSceltaLingua) Then
                Dim sTempLanguage As String = commandLine.Remove(0, ArgomentoSceltaLingua.Length).ToLower
                If (sTempLanguage = "en") Or (sTempLanguage = "it") Then
                    sNuovaLingua = sTempLanguage
                End If
            End If
        Next
        If Not String.IsNullOrEmpty(sNuovaLingua) Then
            Language = sNuovaLingua
        End If
        ' Passing False ignores the user's own regional overrides, so formats follow the standard
        ' culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(Language, False)
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(Language, False)

        'Caricamento delle stringhe localizzate in base alla lingua impostata.
        Messaggi_Progs_Launcher = New Resources.ResourceManager(My.Application.Info.AssemblyName.ToString & ".Messaggi_Progs_Launcher", Reflection.Assembly.GetExecutingAssembly())

        Dim bNew = False
        ' The mutex stays open through the module field m, so a second copy started later finds
        ' the name already taken.
        m = New Threading.Mutex(True, Application.ProductName, bNew)
        If bNew = False Then
            MsgBox(Messaggi_Progs_Launcher.GetString("Err_000_Msg_Applicazione_Gia_In_Esecuzione"), MsgBoxStyle.Critical)
            End
        End If
        m.ReleaseMutex()

        Form_Selector.Show()
        ' This loop has no exit condition and keeps the window responding without Application.Run.
        While (True)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(30)
        End While
    End Sub
End Module
