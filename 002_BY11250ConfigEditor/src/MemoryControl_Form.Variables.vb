Partial Public Class MemoryControl_Form
    Inherits System.Windows.Forms.Form

#Region " I2C FRAM - Variables Definition "

#End Region

#Region " FLASH - Variables Definition "

#End Region

#Region " EEPROM - Variables Definition "

#End Region

End Class
