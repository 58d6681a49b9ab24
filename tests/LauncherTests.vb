Imports System.Threading
Imports Xunit

Namespace Launcher

''' <summary>
''' The launcher (007) run as the program runs it: its Main in an application domain of its own,
''' so that the entry assembly, and with it the title and the message resources, are the launcher's.
''' </summary>
Public Class LauncherTests

    Private Shared Function Probe(Of T)(domain As AppDomain, check As CrossAppDomainDelegate) As T
        For i = 1 To 200
            domain.DoCallBack(check)
            Dim r = domain.GetData("probe")
            If r IsNot Nothing Then Return CType(r, T)
            Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    Private Shared Sub ReadSelector()
        Dim f = Application.OpenForms.OfType(Of Suite_Configurazione_BY11250.Form_Selector)().FirstOrDefault()
        If f Is Nothing OrElse Not f.IsHandleCreated Then Return
        Dim r = CStr(f.Invoke(Function()
                                  Dim skin = f.Controls.OfType(Of Skinner.FormSkin)().SingleOrDefault()
                                  If skin Is Nothing Then Return Nothing
                                  Dim area = Screen.PrimaryScreen.WorkingArea
                                  Dim centred = Math.Abs(f.Left + f.Width \ 2 - (area.Left + area.Width \ 2)) <= 1
                                  Return String.Join("|", f.Text, centred, skin.Dock, f.FormBorderStyle,
                                                     f.ToolTip_FWUpdate.GetToolTip(f.BTN_FirmwareUpdater),
                                                     f.ToolTip_HWTerminal.GetToolTip(f.BTN_HWGROUP_Terminal))
                              End Function))
        If r IsNot Nothing Then AppDomain.CurrentDomain.SetData("probe", r)
    End Sub

    <Fact>
    Public Sub Launcher_opens_the_selector_centred_titled_skinned_with_its_tooltips()
        Dim dir = IO.Path.GetDirectoryName(GetType(LauncherTests).Assembly.Location)
        Dim domain = AppDomain.CreateDomain("launcher", Nothing, New AppDomainSetup With {.ApplicationBase = dir})
        Dim t As New Thread(Sub()
                                Try
                                    domain.ExecuteAssembly(IO.Path.Combine(dir, "Suite_Configurazione_BY11250.exe"))
                                Catch ex As AppDomainUnloadedException
                                End Try
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Dim seen = Probe(Of String)(domain, AddressOf ReadSelector)
        Assert.Equal("Suite_Configurazione_BY11250 - 1.0.0.0|True|Top|None|Aggiornamento del firmware (BOOT 18F)|Terminale seriale HW group", seen)
    End Sub

End Class

End Namespace
