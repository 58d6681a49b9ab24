''' <summary>
''' Values shared by the Commander and its dialogs: the PINs typed in Form_EnterPIN, the modem's
''' last answers and the selected phonebook.
''' </summary>
Public Module ModuloComune
    Public PIN As String = ""
    Public NEWPIN As String = ""
    Public ActivationPIN As String = ""
    Public TentativiPIN_Rimasti As String = ""
    Public Signal_Level As String = ""
    Public Signal_Quality As String = ""
    Public Nome_Operatore As String = ""
    Public Stato_del_PIN1 As String = "-1"
    Public RegistrationStatus As String = ""
    Public CurrentPhoneBook As String = ""
    Public SelectedPhoneBook_Storage As String = ""
    Public SelectedPhoneBook_Used As String = ""
    Public SelectedPhoneBook_Total As String = ""
    Public SelectedPhoneBook_WRange As String = ""
    Public SelectedPhoneBook_WLunNumero As String = ""
    Public SelectedPhoneBook_WTipi As String = ""
    Public SelectedPhoneBook_WTesto As String = ""
End Module
