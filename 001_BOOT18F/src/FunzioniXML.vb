' Builds, reads and edits XML files laid out as a root element whose children are named sections,
' each holding value elements. The XML_ functions work on an XmlDocument already in memory and
' leave saving to the caller. The DOM functions each load the file named by path, name and
' EstensioneFileXML, act on it, and save it again if they changed it; they show any exception in a
' message box and return -1 (or RetCount_XML = -1). PackXMLFile chains them in a fixed order:
' CreaXML writes an empty root, the shared XmlFileDoc loads it, the sections are added, then
' values, vector attributes and hex text are filled in, and the result is saved.
Imports Microsoft.VisualBasic.FileIO
Imports System.Xml
Imports System.IO
Imports System
Imports System.Data

Module FunzioniXML
    ' ************************************************************************************************
    '           Modulo contenente le funzione generali per la gestione dei file XML
    ' ************************************************************************************************

    Function XML_AggiungiNodo(ByRef XmlFileDoc As XmlDocument, _
                            ByVal Nodo As String) As Short
        ' Appends an empty element named Nodo as the last child of the root. The result is -1 on
        ' every path that returns, so it says nothing about success.
        Dim nodeToAdd As XmlNode
        Dim RootElement As XmlElement
        XML_AggiungiNodo = -1

        RootElement = XmlFileDoc.DocumentElement
        ' An empty namespace URI gives an element with no namespace, so the plain-name lookups
        ' DocumentElement(Nodo) used elsewhere can find it.
        nodeToAdd = XmlFileDoc.CreateNode(XmlNodeType.Element, Nodo, "")
        nodeToAdd.InnerText = ""
        RootElement.AppendChild(nodeToAdd)
        XML_AggiungiNodo = -1
    End Function

    ''' <summary>
    ''' Appends a new element Elemento with text Valore under the section Nodo. Repeated calls with
    ''' the same Elemento add more siblings rather than replacing one. A missing section leaves
    ''' RootElement as Nothing, and the exception goes to the caller.
    ''' </summary>
    Function XML_AggiungiElemento(ByRef XmlFileDoc As XmlDocument, _
                            ByVal Nodo As String, _
                            ByVal Elemento As String, _
                            ByVal Valore As String) As Short

        Dim elementToAdd As XmlElement
        XML_AggiungiElemento = -1

        ' The XmlElement indexer returns the first child element with that name, so if section
        ' names repeat, only the first such section is written to.
        Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(Nodo)
        elementToAdd = XmlFileDoc.CreateElement(Elemento)
        elementToAdd.InnerText = Valore
        RootElement.AppendChild(elementToAdd)
        XML_AggiungiElemento = 1

    End Function

    ''' <summary>
    ''' Sets attribute SubElemento = Valore on the first element named Elemento inside section Nodo.
    ''' An attribute of the same name is overwritten.
    ''' </summary>
    Function XML_AggiungiSubElemento(ByRef XmlFileDoc As XmlDocument, _
                        ByVal Nodo As String, _
                        ByVal Elemento As String, _
                        ByVal SubElemento As String, _
                        ByVal Valore As String) As Short
        Dim subelementToAdd As XmlElement
        XML_AggiungiSubElemento = -1

        Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(Nodo)
        ' This fetches an existing element rather than creating one, so XML_AggiungiElemento must
        ' already have added Elemento.
        subelementToAdd = RootElement(Elemento)
        subelementToAdd.SetAttribute(SubElemento, Valore)
        ' Appending a node that is already a child of RootElement removes it and appends it again
        ' at the end. When the element was the last one added, as in PackXMLFile, the order does
        ' not change.
        RootElement.AppendChild(subelementToAdd)
        XML_AggiungiSubElemento = 1

    End Function

    ''' <summary>
    ''' Fills Matrice with one Elementi_XML per child of section Nodo, in document order, through
    ''' XML_LeggiValore.
    ''' </summary>
    Function XML_LeggiSezione(ByVal XmlFileDoc As XmlDocument, _
                ByRef Matrice() As Elementi_XML, _
                ByVal Nodo As String) As Short


        Dim Count As Short
        Dim PropName As String

        XML_LeggiSezione = -1

        ' Count is the last index. An empty section gives -1, so ReDim makes a zero-length array
        ' and the loop does not run. Count is a Short, so the number of children must stay within
        ' its range.
        Count = XmlFileDoc.DocumentElement(Nodo).ChildNodes.Count - 1
        ReDim Matrice(Count)

        For i As Integer = 0 To Count
            ' XML_LeggiValore looks the child up again by name, so two children with the same name
            ' both yield the data of the first one.
            PropName = XmlFileDoc.DocumentElement(Nodo).ChildNodes(i).Name
            Matrice(i) = XML_LeggiValore(XmlFileDoc, Nodo, PropName)
        Next
        XML_LeggiSezione = 1
    End Function

    ''' <summary>
    ''' Reads one element into an Elementi_XML. With attributes, Nome_Val holds one name/value pair
    ''' per attribute. Without attributes, it holds a single pair of the element's own name and
    ''' text. For example, &lt;A x="1" y="2"/&gt; gives NomeNodo_XML "A" and pairs (x,1),(y,2),
    ''' while &lt;B&gt;7&lt;/B&gt; gives the single pair (B,7).
    ''' </summary>
    Function XML_LeggiValore(ByVal XmlFileDoc As XmlDocument, _
                ByVal Nodo As String, _
                ByVal Elemento As String) As Elementi_XML

        Dim CurrentElement As XmlElement
        Dim RootElement As XmlElement

        Dim ret_val As Elementi_XML
        ' RetCount_XML ends as 1 whenever the element is found, not as the number of pairs.
        ret_val.RetCount_XML = 0
        RootElement = XmlFileDoc.DocumentElement(Nodo)
        CurrentElement = RootElement(Elemento)
        ret_val.NomeNodo_XML = CurrentElement.Name
        If CurrentElement.HasAttributes Then
            ReDim ret_val.Nome_Val(CurrentElement.Attributes.Count - 1)
            For i As Integer = 0 To CurrentElement.Attributes.Count - 1
                ret_val.Nome_Val(i).Nome = CurrentElement.Attributes(i).Name
                ret_val.Nome_Val(i).Valore = CurrentElement.Attributes(i).InnerText
                ret_val.RetCount_XML = 1
            Next
        Else
            ReDim ret_val.Nome_Val(0)
            ret_val.Nome_Val(0).Nome = CurrentElement.Name
            ret_val.Nome_Val(0).Valore = CurrentElement.InnerText
            ret_val.RetCount_XML = 1
        End If
        Return ret_val
    End Function
    ''' <summary>
    ''' Replaces the text of the first element Elemento in section Nodo. Setting InnerText drops any
    ''' child nodes but keeps the attributes. A missing section or element throws to the caller.
    ''' </summary>
    Function XML_CambiaValore(ByRef XmlFileDoc As XmlDocument, _
                            ByVal Nodo As String, _
                            ByVal Elemento As String, _
                            ByVal Valore As String) As Integer

        Dim elementToChange As XmlElement
        XML_CambiaValore = -1
        Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(Nodo)
        elementToChange = RootElement(Elemento)
        elementToChange.InnerText = Valore
        XML_CambiaValore = 1

    End Function

    ''' <summary>
    ''' Writes an empty DataSet to the file, producing a document whose root element is named
    ''' DataSetName with no children, and replaces any existing file.
    ''' </summary>
    Function CreaXML(ByVal NomeFileXML_Completo As String, ByVal DataSetName As String) As Integer
        '               3 & 5 - Creazione del file XML
        '********************************************************************
        Dim Filexml As New DataSet
        ' The result is set to 1 before writing, so the function either returns 1 or throws, and
        ' the < 0 test in PackXMLFile never exits.
        CreaXML = 1

        Filexml.DataSetName = DataSetName
        Filexml.WriteXml(NomeFileXML_Completo)

    End Function


    ''' <summary>
    ''' File-based form of XML_AggiungiNodo. The path is built as PathFileXML &amp; "\" &amp;
    ''' NomeFileXML &amp; EstensioneFileXML, so the folder needs no trailing backslash and the name
    ''' no extension.
    ''' </summary>
    Function DOMAggiungiNodoXML(ByVal NomeFileXML As String, _
                                    ByVal PathFileXML As String, _
                                    ByVal Nodo As String) As Integer
        DOMAggiungiNodoXML = 1
        Try
            Dim xmlDoc As New XmlDocument()

            Dim nodeToAdd As XmlNode
            xmlDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)

            Dim RootElement As XmlElement = xmlDoc.DocumentElement

            nodeToAdd = xmlDoc.CreateNode(XmlNodeType.Element, Nodo, "")
            nodeToAdd.InnerText = ""
            RootElement.AppendChild(nodeToAdd)

            ' Save rewrites the whole file. If an exception occurs before this line, the file is
            ' left unchanged.
            xmlDoc.Save(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)

        Catch ex As Exception
            MsgBox(ex.Message)
            DOMAggiungiNodoXML = -1
        End Try

    End Function

    ''' <summary>
    ''' File-based form of XML_AggiungiElemento. A missing section raises an exception here that is
    ''' caught, so the user sees the message, the function returns -1, and nothing is saved.
    ''' </summary>
    Function DOMAggiungiElementoXML(ByVal NomeFileXML As String, _
                                    ByVal PathFileXML As String, _
                                    ByVal Nodo As String, _
                                    ByVal Elemento As String, _
                                    ByVal Valore As String) As Integer
        DOMAggiungiElementoXML = 1
        Try
            Dim xmlDoc As New XmlDocument()

            Dim elementToAdd As XmlElement
            xmlDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)

            Dim RootElement As XmlElement = xmlDoc.DocumentElement(Nodo)
            elementToAdd = xmlDoc.CreateElement(Elemento)
            elementToAdd.InnerText = Valore
            RootElement.AppendChild(elementToAdd)

            xmlDoc.Save(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)

        Catch ex As Exception
            MsgBox(ex.Message)
            DOMAggiungiElementoXML = -1
        End Try

    End Function

    ''' <summary>
    ''' Lists the names of all root children (the sections) in Nome_Val, leaving Valore unset.
    ''' RetCount_XML counts the filled entries.
    ''' </summary>
    Function DOMListaNodiXml(ByVal NomeFileXML As String, _
                                  ByVal PathFileXML As String) As Elementi_XML
        DOMListaNodiXml.RetCount_XML = 0
        Try
            Dim Count As Integer
            Dim rootNode As XmlElement
            Dim XmlFileDoc As New XmlDocument()
            XmlFileDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)
            rootNode = XmlFileDoc.DocumentElement
            ' ChildNodes counts every node type, so a comment under the root is listed too, with
            ' the name "#comment".
            Count = rootNode.ChildNodes.Count
            ' With an empty root, Count - 1 is -1, which gives an empty array and RetCount_XML =
            ' 0.
            ReDim DOMListaNodiXml.Nome_Val(Count - 1)
            For Each elm As XmlNode In rootNode
                DOMListaNodiXml.Nome_Val(DOMListaNodiXml.RetCount_XML).Nome = elm.Name
                DOMListaNodiXml.RetCount_XML += 1
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            DOMListaNodiXml.RetCount_XML = -1
        End Try
    End Function

    ''' <summary>
    ''' Reads the name and text of every child of section NodoDaLeggere into Nome_Val, with
    ''' RetCount_XML equal to the number read.
    ''' </summary>
    Function DOMLeggiNodoXml(ByVal NomeFileXML As String, _
                              ByVal PathFileXML As String, _
                              ByVal NodoDaLeggere As String) As Elementi_XML

        DOMLeggiNodoXml.RetCount_XML = 0
        Try
            Dim Count As Integer
            Dim currentElement As XmlElement
            Dim XmlFileDoc As New XmlDocument()
            XmlFileDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)
            Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(NodoDaLeggere)
            Count = RootElement.ChildNodes.Count - 1
            ReDim DOMLeggiNodoXml.Nome_Val(Count)
            ' The loop variable is an XmlElement, so a non-element child such as a comment or text
            ' raises a cast exception. That exception is caught and the result becomes -1, with
            ' the earlier entries already filled.
            For Each currentElement In RootElement
                DOMLeggiNodoXml.Nome_Val(DOMLeggiNodoXml.RetCount_XML).Nome = currentElement.Name
                DOMLeggiNodoXml.Nome_Val(DOMLeggiNodoXml.RetCount_XML).Valore = currentElement.InnerText
                DOMLeggiNodoXml.RetCount_XML += 1
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            DOMLeggiNodoXml.RetCount_XML = -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the text of the first element Elemento in section Nodo. An empty result means either
    ''' that the text is empty or that a failure was already shown to the user.
    ''' </summary>
    Function DOMLeggivaloreXML(ByVal NomeFileXML As String, _
                                ByVal PathFileXML As String, _
                                ByVal Nodo As String, _
                                ByVal Elemento As String) As String
        DOMLeggivaloreXML = ""
        Try

            Dim CurrentElement As XmlElement
            Dim XmlFileDoc As New XmlDocument()
            XmlFileDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)
            Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(Nodo)
            CurrentElement = RootElement(Elemento)
            DOMLeggivaloreXML = CurrentElement.InnerText
        Catch ex As Exception
            MsgBox(ex.Message)
            DOMLeggivaloreXML = ""
        End Try
    End Function

    ''' <summary>
    ''' Collects the children of section Nodo whose text equals Valore exactly, giving each one's
    ''' name and text.
    ''' </summary>
    Function DOMTrovaElementiXML(ByVal NomeFileXML As String, _
                            ByVal PathFileXML As String, _
                            ByVal Nodo As String, _
                            ByVal Valore As String) As Elementi_XML

        DOMTrovaElementiXML.RetCount_XML = 0
        Try
            Dim Count As Integer
            Dim currentElement As XmlElement
            Dim XmlFileDoc As New XmlDocument()
            XmlFileDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)
            Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(Nodo)
            Count = RootElement.ChildNodes.Count - 1
            ' Nome_Val is sized for all children, so only the first RetCount_XML entries are
            ' meaningful. For example, children with texts "1", "0", "1" and Valore "1" give a
            ' length of 3, RetCount_XML 2, and filled entries 0 and 1.
            ReDim DOMTrovaElementiXML.Nome_Val(Count)
            For Each currentElement In RootElement
                If currentElement.InnerText = Valore Then
                    DOMTrovaElementiXML.Nome_Val(DOMTrovaElementiXML.RetCount_XML).Nome = currentElement.Name
                    DOMTrovaElementiXML.Nome_Val(DOMTrovaElementiXML.RetCount_XML).Valore = currentElement.InnerText
                    DOMTrovaElementiXML.RetCount_XML += 1
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            DOMTrovaElementiXML.RetCount_XML = -1
        End Try
    End Function

    ''' <summary>
    ''' Loads the file, replaces the text of the first Elemento in section Nodo and saves the file.
    ''' It returns 1, or -1 after showing the error.
    ''' </summary>
    Function DOMCambiavaloreXML(ByVal NomeFileXML As String, _
                                 ByVal PathFileXML As String, _
                                 ByVal Nodo As String, _
                                 ByVal Elemento As String, _
                                 ByVal Valore As String) As Integer
        DOMCambiavaloreXML = 1
        Try
            Dim CurrentElement As XmlElement
            Dim XmlFileDoc As New XmlDocument()
            XmlFileDoc.Load(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)
            Dim RootElement As XmlElement = XmlFileDoc.DocumentElement(Nodo)
            CurrentElement = RootElement(Elemento)
            CurrentElement.InnerText = Valore
            XmlFileDoc.Save(PathFileXML & "\" & NomeFileXML & EstensioneFileXML)
        Catch ex As Exception
            MsgBox(ex.Message)
            DOMCambiavaloreXML = -1
        End Try
    End Function

    ''' <summary>
    ''' Writes a pack file holding general data, boot specification, communication settings, device
    ''' data, two vector lists and the text of one or two hex files. Exceptions are not caught here,
    ''' so a failure partway can leave the file with only the empty root written by CreaXML.
    ''' </summary>
    Public Function PackXMLFile(ByVal NomeFileHEX_CPU_Completo As String, _
                    ByVal NomeFileHEX_I2CEE_Completo As String, _
                    ByVal NomePackFileXML_Completo As String) As Integer
        '**    Dichiarazioni funzione
        Dim DataString As String
        Dim FileDaLeggere As StreamReader

        PackXMLFile = -1

        ' CreaXML makes this the name of the root element.
        Dim NomeXML As String = "BOOTPacket_01"
        If CreaXML(NomePackFileXML_Completo, NomeXML) < 0 Then Exit Function
        ' Loading replaces whatever the shared XmlFileDoc held before.
        XmlFileDoc.Load(NomePackFileXML_Completo)
        ' All eight sections must exist before any XML_AggiungiElemento call below, because those
        ' calls look up the section by name.
        XML_AggiungiNodo(XmlFileDoc, "XMLCONTENTS")
        XML_AggiungiNodo(XmlFileDoc, "BOOTSPEC")
        XML_AggiungiNodo(XmlFileDoc, "COMMUNICATION")
        XML_AggiungiNodo(XmlFileDoc, "DEVICEDATA")
        XML_AggiungiNodo(XmlFileDoc, "BOOTVECTORS")
        XML_AggiungiNodo(XmlFileDoc, "I2CEEVECTORS")
        XML_AggiungiNodo(XmlFileDoc, "HEXFILES")
        XML_AggiungiNodo(XmlFileDoc, "EXTRACONTENTS")
        'inserimento versione pack e dati generali
        XML_AggiungiElemento(XmlFileDoc, "XMLCONTENTS", "PackVersion", _
                             "01")
        XML_AggiungiElemento(XmlFileDoc, "XMLCONTENTS", "PackDescription", _
                             NativeProductID)
        XML_AggiungiElemento(XmlFileDoc, "XMLCONTENTS", "PackMadeBy", _
                             "USER")
        ' Valore is a String parameter, so the date and the numeric values that follow are
        ' converted to text implicitly, and the date takes the current culture's format.
        XML_AggiungiElemento(XmlFileDoc, "XMLCONTENTS", "PackBuildDate", _
                             DateTime.Today)
        XML_AggiungiElemento(XmlFileDoc, "BOOTSPEC", "BOOTVersion_Major", _
                             BOOTVersion_Major)
        XML_AggiungiElemento(XmlFileDoc, "BOOTSPEC", "BOOTVersion_Minor", _
                             BOOTVersion_Minor)
        ' Val("&H" & s) reads the stored hex string as a number, and Dec2Hex formats it again with
        ' 6 as its width argument. For example, "1A00" becomes 6656 before being formatted.
        XML_AggiungiElemento(XmlFileDoc, "BOOTSPEC", "BootAdrRangeLow", _
                             Dec2Hex(Val("&H" & BootAdrRangeLow), 6))
        XML_AggiungiElemento(XmlFileDoc, "BOOTSPEC", "BootAdrRangeHigh", _
                             Dec2Hex(Val("&H" & BootAdrRangeHigh), 6))
        XML_AggiungiElemento(XmlFileDoc, "COMMUNICATION", "PortName", _
                             CommPort)
        XML_AggiungiElemento(XmlFileDoc, "COMMUNICATION", "BitRate", _
                             Bitrate)
        XML_AggiungiElemento(XmlFileDoc, "COMMUNICATION", "COMTimeout", _
                             ReadTimeOut)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "CpuName", _
                             CPU_Spec.CpuName)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "PinCount", _
                             CPU_Spec.PinCount)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "WriteBlock", _
                             CPU_Spec.WriteBlock)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "ReadBlock", _
                             CPU_Spec.ReadBlock)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "EraseBlock", _
                             CPU_Spec.EraseBlock)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "MaxPacketSize", _
                             CPU_Spec.MaxPacketSize)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "PMRangeLow", _
                             CPU_Spec.PMRangeLow)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "PMRangeHigh", _
                             CPU_Spec.PMRangeHigh)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "DMRangeLow", _
                             CPU_Spec.DMRangeLow)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "DMRangeHigh", _
                             CPU_Spec.DMRangeHigh)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "UMRangeLow", _
                             CPU_Spec.UMRangeLow)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "UMRangeHigh", _
                             CPU_Spec.UMRangeHigh)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "CFRangeLow", _
                             CPU_Spec.CFRangeLow)
        XML_AggiungiElemento(XmlFileDoc, "DEVICEDATA", "CFRangeHigh", _
                             CPU_Spec.CFRangeHigh)

        ' Each boot vector becomes an empty element named NomeNodo_XML carrying three attributes
        ' from Nome_Val(0) to Nome_Val(2), so every entry needs at least three pairs. If two
        ' entries share a name, the second element is added, but its attributes go to the first
        ' element, which is then moved to the end.
        For i As Integer = 0 To Vettori_BOOT.Count - 1
            XML_AggiungiElemento(XmlFileDoc, "BOOTVECTORS", _
                                 Vettori_BOOT(i).NomeNodo_XML, "")
            XML_AggiungiSubElemento(XmlFileDoc, _
                                    "BOOTVECTORS", _
                                    Vettori_BOOT(i).NomeNodo_XML, _
                                    Vettori_BOOT(i).Nome_Val(0).Nome, _
                                    Vettori_BOOT(i).Nome_Val(0).Valore)

            XML_AggiungiSubElemento(XmlFileDoc, "BOOTVECTORS", _
                        Vettori_BOOT(i).NomeNodo_XML, _
                        Vettori_BOOT(i).Nome_Val(1).Nome, _
                        Vettori_BOOT(i).Nome_Val(1).Valore)
            XML_AggiungiSubElemento(XmlFileDoc, "BOOTVECTORS", _
                                    Vettori_BOOT(i).NomeNodo_XML, _
                                    Vettori_BOOT(i).Nome_Val(2).Nome, _
                                    Vettori_BOOT(i).Nome_Val(2).Valore)
        Next
        ' Same layout as the boot vectors, written under I2CEEVECTORS.
        For i As Integer = 0 To Vettori_I2CEE.Count - 1
            XML_AggiungiElemento(XmlFileDoc, "I2CEEVECTORS", _
                                 Vettori_I2CEE(i).NomeNodo_XML, "")
            XML_AggiungiSubElemento(XmlFileDoc, _
                                    "I2CEEVECTORS", _
                                    Vettori_I2CEE(i).NomeNodo_XML, _
                                    Vettori_I2CEE(i).Nome_Val(0).Nome, _
                                    Vettori_I2CEE(i).Nome_Val(0).Valore)
            XML_AggiungiSubElemento(XmlFileDoc, _
                                             "I2CEEVECTORS", _
                                             Vettori_I2CEE(i).NomeNodo_XML, _
                                             Vettori_I2CEE(i).Nome_Val(1).Nome, _
                                             Vettori_I2CEE(i).Nome_Val(1).Valore)
            XML_AggiungiSubElemento(XmlFileDoc, _
                                    "I2CEEVECTORS", _
                                             Vettori_I2CEE(i).NomeNodo_XML, _
                                             Vettori_I2CEE(i).Nome_Val(2).Nome, _
                                             Vettori_I2CEE(i).Nome_Val(2).Valore)
        Next

        ' The whole hex file is stored as the text of one element. The XmlDocument escapes any
        ' markup characters when it saves.
        FileDaLeggere = My.Computer.FileSystem.OpenTextFileReader(NomeFileHEX_CPU_Completo)
        DataString = FileDaLeggere.ReadToEnd
        ' The reader is closed before the variable is reused for the second file.
        FileDaLeggere.Close()
        XML_AggiungiElemento(XmlFileDoc, "HEXFILES", "CPUHEX", _
                             DataString)
        ' The second hex file is optional. An empty name leaves out the I2CHEX element.
        If NomeFileHEX_I2CEE_Completo <> "" Then
            FileDaLeggere = My.Computer.FileSystem.OpenTextFileReader(NomeFileHEX_I2CEE_Completo)
            DataString = FileDaLeggere.ReadToEnd
            FileDaLeggere.Close()
            XML_AggiungiElemento(XmlFileDoc, "HEXFILES", "I2CHEX", _
                                             DataString)
        End If

        ' Overwrites the file written by CreaXML. The result becomes 1 only after this save
        ' succeeds.
        XmlFileDoc.Save(NomePackFileXML_Completo)
        PackXMLFile = 1
    End Function

End Module
