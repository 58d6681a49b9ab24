<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MemoryControl_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field is WithEvents, so assigning a different control to one of them moves any
    ''' Handles-bound handlers to the new object, and assigning Nothing detaches those handlers
    ''' until a control is assigned again.
    ''' </summary>
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' The clock values sit in separate NumericUpDown fields whose Value is a Decimal; setting
    ''' Value outside that control's Minimum to Maximum throws ArgumentOutOfRangeException, so code
    ''' that copies a date or time into these must keep each part inside its control's range.
    ''' </summary>
    Friend WithEvents NumericUpDown_CLOCK_Year As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_CLOCK_Month As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown_CLOCK_Second As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_CLOCK_Minute As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_CLOCK_Hour As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' Of the four memory prefixes, only I2CFRAM has command, address range and window option
    ''' panels among these fields; the FLASH, EEPROM and I2CEE fields cover only the shared window
    ''' layout.
    ''' </summary>
    Friend WithEvents Panel_I2CFRAM_DeviceCommands As System.Windows.Forms.Panel
    ''' <summary>
    ''' The fill value, like the start and end addresses below, is a plain TextBox that accepts any
    ''' text, so code reading it must parse the string and cope with empty or malformed entries
    ''' itself.
    ''' </summary>
    Friend WithEvents TextBox_I2CFRAM_FillValue As System.Windows.Forms.TextBox
    Friend WithEvents Button_I2CFRAM_RangeFill As System.Windows.Forms.Button
    Friend WithEvents Button_I2CFRAM_Exit As System.Windows.Forms.Button
    Friend WithEvents Button_I2CFRAM_RangeErase As System.Windows.Forms.Button
    Friend WithEvents Button_I2CFRAM_RangeWrite As System.Windows.Forms.Button
    Friend WithEvents Button_I2CFRAM_RangeVerify As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button_I2CFRAM_RangeRead As System.Windows.Forms.Button
    Friend WithEvents Panel_I2CFRAM_AddressRange As System.Windows.Forms.Panel
    Friend WithEvents Button_I2CFRAM_FullRange As System.Windows.Forms.Button
    Friend WithEvents RadioButton_I2CFRAM_AddressRange_Manual As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_I2CFRAM_AddessRange_Auto As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox_I2CFRAM_EndAddress As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_I2CFRAM_StartAddress As System.Windows.Forms.TextBox
    Friend WithEvents Panel_I2CFRAM_WindowOptions As System.Windows.Forms.Panel
    Friend WithEvents Button_I2CFRAM_EraseWindow As System.Windows.Forms.Button
    Friend WithEvents RadioButton_I2CFRAM_WindowRelAddress As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_I2CFRAM_WindowAbsAddress As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' This device view is a separate control from RichTextBox_I2CFRAM_InputOutput, so text shown
    ''' in one does not appear in the other unless code copies it across.
    ''' </summary>
    Friend WithEvents RichTextBox_I2CFRAM_Device As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' Each memory tab repeats one layout: a TableLayoutPanel, an input/output RichTextBox, a
    ''' ToolStrip with open and save buttons, a separator and one more button, plus FromInput, ToOut
    ''' and EraseWindowIO buttons, so the four prefixes line up field for field.
    ''' </summary>
    Friend WithEvents TableLayoutPanel_FLASH As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' A RichTextBox stores each line break as a single line feed, so the Text read back can differ
    ''' from an assigned string that used carriage return plus line feed; length checks and line
    ''' splitting must allow for this.
    ''' </summary>
    Friend WithEvents RichTextBox_FLASH_InputOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip_FLASH As System.Windows.Forms.ToolStrip
    Friend WithEvents ApriToolStripButton_FLASH As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalvaToolStripButton_FLASH As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' VB names are case-insensitive and this field has the same simple name as the ToolStripButton
    ''' type, so inside this class an unqualified ToolStripButton means this field; type references
    ''' here must stay fully qualified.
    ''' </summary>
    Friend WithEvents ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button_FLASH_ToOut As System.Windows.Forms.Button
    Friend WithEvents Button_FLASH_FromInput As System.Windows.Forms.Button
    Friend WithEvents Button_FLASH_EraseWindowIO As System.Windows.Forms.Button
    ''' <summary>
    ''' The form declares exactly one save dialog and one open dialog; there are no per-tab dialog
    ''' fields.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Open and save actions from every tab can only reach the one pair of dialogs, whose FileName,
    ''' Filter and InitialDirectory keep whatever the previous ShowDialog caller left, so each
    ''' handler should set the properties it relies on.
    ''' </summary>
    Friend WithEvents TableLayoutPanel_EEPROM As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RichTextBox_EEPROM_InputOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip_EEPROM As System.Windows.Forms.ToolStrip
    Friend WithEvents ApriToolStripButton_EEPROM As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalvaToolStripButton_EEPROM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button_EEPROM_FromInput As System.Windows.Forms.Button
    Friend WithEvents Button_EEPROM_ToOut As System.Windows.Forms.Button
    Friend WithEvents Button_EEPROM_EraseWindowIO As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel_I2CEE As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RichTextBox_I2CEE_InputOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip_I2CEE As System.Windows.Forms.ToolStrip
    Friend WithEvents ApriToolStripButton_I2CEE As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalvaToolStripButton_I2CEE As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button_I2CEE_FromInput As System.Windows.Forms.Button
    Friend WithEvents Button_I2CEE_ToOut As System.Windows.Forms.Button
    Friend WithEvents Button_I2CEE_EraseWindowIO As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel_I2CFRAM As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RichTextBox_I2CFRAM_InputOutput As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip_I2CFRAM As System.Windows.Forms.ToolStrip
    Friend WithEvents ApriToolStripButton_I2CFRAM As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalvaToolStripButton_I2CFRAM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button_I2CFRAM_FromInput As System.Windows.Forms.Button
    Friend WithEvents Button_I2CFRAM_ToOut As System.Windows.Forms.Button
    Friend WithEvents Button_I2CFRAM_EraseWindowIO As System.Windows.Forms.Button
    Friend WithEvents Button_CLOCK_Now As System.Windows.Forms.Button

    ''' <summary>
    ''' These four buffers are Public fields with no initializer, so each holds Nothing, not an
    ''' empty string, until some code assigns it. Any reader must handle Nothing. There is one
    ''' buffer per memory tab, matching the FLASH, EEPROM, I2CEE and I2CFRAM control prefixes.
    ''' </summary>
    Public DevBuff_FLASH_MemoryInput As String
    ''' <summary>
    ''' Being Public, these buffers can also be written from outside the form, so code inside it
    ''' should read a buffer when it needs it rather than assume its content is unchanged since an
    ''' earlier read.
    ''' </summary>
    Public DevBuff_EEPROM_MemoryInput As String
    Public DevBuff_I2CEE_MemoryInput As String
    Public DevBuff_I2CFRAM_MemoryInput As String

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control field. Until it returns,
    ''' every WithEvents field above is Nothing, and no Handles-based event handler is attached yet.
    ''' DebuggerNonUserCode makes the debugger step over this constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
