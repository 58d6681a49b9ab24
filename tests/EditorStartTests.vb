Imports Xunit

Namespace EditorStart

''' <summary>
''' How BY11250_Config_Editor (002) reads its options. Each case is the program started with them,
''' in a runner process of its own: the program ends when its message box closes.
''' </summary>
Public Class EditorStartTests

    ''' <summary>The message the program opens with, started with these options.</summary>
    Private Shared Function Message(ParamArray args As String()) As String
        Dim tool As New ToolDomain("BY11250_Config_Editor", args)
        ToolDomain.Until(Function() tool.Agent.MessageText() IsNot Nothing)
        Return tool.Agent.MessageText()
    End Function

    <Fact>
    Public Sub Starting_without_options_shows_how_to_use_them()
        Assert.StartsWith("Undefined Options. Please use /lang=<language> AND /mode=<mode> options:", Message())
    End Sub

    <Fact>
    Public Sub Starting_with_unknown_options_says_so()
        Assert.Equal("Unrecognizable Options.", Message("/lang=fr", "/mode=view"))
    End Sub

    <Fact>
    Public Sub Starting_without_a_known_language_asks_for_one()
        Assert.StartsWith("Undefined or Unrecognizable Language.", Message("/lang=fr", "/MODE=EDIT"))
    End Sub

    <Fact>
    Public Sub Starting_without_a_mode_asks_for_one()
        Assert.StartsWith("Undefined or Unrecognizable Mode.", Message("/LANG=EN", "/mc"))
    End Sub

    <Fact>
    Public Sub Starting_in_English_gives_the_English_dialog_texts_and_no_memory_control_in_edit_mode()
        Dim tool As New ToolDomain("BY11250_Config_Editor", "/lang=en", "/mode=edit", "/mc")
        Assert.True(ToolDomain.Until(Function() tool.Agent.IsOpen("Application_Form") AndAlso tool.Agent.Read("Application_Form", "DGV_Parametri.RowCount") <> "0"))
        Assert.Equal("False", tool.Agent.ReadShared("_MAIN_Application", "K_MemoryControl_Presente"))
        tool.Agent.Press("Application_Form", "AppButton_INGRESSI_1")
        Assert.True(ToolDomain.Until(Function() tool.Agent.IsOpen("Dialog_SetInput")))
        Assert.Equal("Delay on", tool.Agent.Read("Dialog_SetInput", "Label1.Text"))
        Assert.Equal("Cancel", tool.Agent.Read("Dialog_SetInput", "Cancel_Button.Text"))
    End Sub

End Class

End Namespace
