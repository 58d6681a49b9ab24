Imports Xunit

Namespace Launcher

''' <summary>The launcher (007) run as the program runs: its own Main, in an application domain of its own.</summary>
Public Class LauncherSession
    Public Const Main As String = "Form_Selector"
    Public ReadOnly Tool As New ToolDomain("Suite_Configurazione_BY11250")

    Public Sub New()
        ' Waits until the selector is open and its FormSkin caption bar has been added, so every
        ' test sees the finished form.
        ToolDomain.Until(Function() Tool.Agent.IsOpen(Main) AndAlso Tool.Agent.ControlTypes(Main).Contains("FormSkin"))
    End Sub
End Class

Public Class LauncherTests
    Implements IClassFixture(Of LauncherSession)

    Private ReadOnly Ui As Agent
    Private Const Main As String = LauncherSession.Main

    Public Sub New(session As LauncherSession)
        Ui = session.Tool.Agent
    End Sub

    ''' <summary>Puts a folder first on the PATH the launcher's children are started with.</summary>
    Private Shared Sub PathFirst(folder As String)
        ' The launcher runs in this process, so the tools it starts inherit this PATH. Each call
        ' prepends again, so the newest folder wins.
        Environment.SetEnvironmentVariable("PATH", folder & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    <Fact>
    Public Sub The_selector_opens_centred_titled_skinned_and_with_its_tooltips()
        ' The title carries the suite name and the assembly version.
        Assert.Equal("Suite_Configurazione_BY11250 - 1.0.0.0", Ui.Read(Main, "Text"))
        Assert.Equal(CStr(FormBorderStyle.None), Ui.Read(Main, "FormBorderStyle"))
        Dim area = Screen.PrimaryScreen.WorkingArea
        ' The form's horizontal midpoint, Left plus half of Width, must lie within one pixel of
        ' the middle of the primary screen's working area.
        Assert.InRange(CInt(Ui.Read(Main, "Left")) + CInt(Ui.Read(Main, "Width")) \ 2, area.Width \ 2 - 1, area.Width \ 2 + 1)
        Assert.Equal("Aggiornamento del firmware (BOOT 18F)", Ui.ToolTip(Main, "ToolTip_FWUpdate", "BTN_FirmwareUpdater"))
        Assert.Equal("Terminale seriale HW group", Ui.ToolTip(Main, "ToolTip_HWTerminal", "BTN_HWGROUP_Terminal"))
    End Sub

    <Fact>
    Public Sub A_button_hides_the_selector_while_its_tool_runs_and_brings_it_back_when_it_ends()
        ' Puts the build's bin folder, two levels above the test assembly, first on PATH, so the
        ' button starts the GSM_Commander built there.
        PathFirst(IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(LauncherTests).Assembly.Location), "..", "..", "bin")))
        Ui.Click(Main, "BTN_GSM_Terminal")
        Assert.True(ToolDomain.Until(Function() Process.GetProcessesByName("GSM_Commander").Length > 0))
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "Visible") = "False"))
        ' After a second, the selector must still be hidden, showing that it stays hidden for as
        ' long as the tool runs, not only briefly.
        Threading.Thread.Sleep(1000)
        Assert.Equal("False", Ui.Read(Main, "Visible"))
        For Each tool In Process.GetProcessesByName("GSM_Commander")
            tool.Kill()
        Next
        ' Killing the tool's process counts as the tool ending, and the selector must become
        ' visible again.
        Assert.True(ToolDomain.Until(Function() Ui.Read(Main, "Visible") = "True"))
    End Sub

    <Fact>
    Public Sub The_link_label_hands_its_text_to_the_URL_opener()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim opened = IO.Path.Combine(folder, "opened")
        IO.File.WriteAllText(IO.Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(folder, "xdg-open")).WaitForExit()
        PathFirst(folder)
        ' Calls the LinkLabel1_LinkClicked handler directly, with LinkLabel1 as sender, instead of
        ' clicking with the mouse.
        Ui.Handle(Main, "LinkLabel1_LinkClicked", "LinkLabel1")
        Assert.True(ToolDomain.Until(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened) <> ""))
        ' Trim drops the newline added by echo.
        Assert.Equal(Ui.Read(Main, "LinkLabel1.Text"), IO.File.ReadAllText(opened).Trim())
    End Sub

End Class

End Namespace
