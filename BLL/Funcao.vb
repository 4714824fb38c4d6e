Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Windows.Forms
''' <summary>
''' Groups helpers that read no instance state: the DES and Base64 routines that every XML file read
''' or written in this code goes through, the append of one consultation's records to anamnese.xml,
''' a weekday name lookup and a browser navigation.
''' </summary>
Public Class Funcao

    ''' <summary>
    ''' Decrypts anamnese.xml, appends five new groups under the first /PEPOFFLINE/ANAMNESE element
    ''' (HISTCONSULTA, HISTPRODMES, RESANAMNESE, RETORNO, SERVDIAGTER) and writes the whole document
    ''' back encrypted. The file is replaced only after every group is built, so a failure while
    ''' reading, parsing or appending leaves it unchanged. Each call adds a new set of groups, and
    ''' nothing checks whether the same idAgenda was already recorded.
    ''' </summary>
    Public Sub inserirAnamnese(ByVal idProntuPac As String, ByVal idPessoaPac As String, ByVal idAgenda As String, ByVal dtAtend As String, ByVal descrAnamnese As String, ByVal nomePaciente As String, ByVal cidPrincipal As String, ByVal cidPrincipalDesc As String, ByVal cidSecundario As String, ByVal cidSecundarioDesc As String, ByVal txtDiag As String, ByVal pathXML As String, ByVal chave As String, ByVal idExec As String)
        Try
            Dim noVar As XmlNode
            Dim noID_PESSOA_PAC_RESUMO_CONSULTA As XmlNode
            Dim noCOD_DIAG_CID_SECUNDARIO_RESUMOCONSULTA As XmlNode
            Dim noDESCR_DIAG_CID_SECUNDARIO_RESUMOCONSULTA As XmlNode
            Dim noCOD_DIAG_CID_RESUMOCONSULTA As XmlNode
            Dim noDESCR_DIAG_CID_RESUMOCONSULTA As XmlNode
            Dim noCOD_PROCED_RESUMOCONSULTA As XmlNode
            Dim noDESCR_PROCED_RESUMOCONSULTA As XmlNode
            Dim noTXT_RESUMOCONSULTA As XmlNode
            Dim noID_AGENDA_RESUMOCONSULTA As XmlNode
            Dim noDT_ATEND As XmlNode

            Dim noID_PESSOA_PRODMED_RETORNO As XmlNode
            Dim noCOD_DIAG_CID_PRODMED_RETORNO As XmlNode
            Dim noNOME_PACIENTE_PRODMED_RETORNO As XmlNode
            Dim noNOME_SOLICIT_PRODMED_RETORNO As XmlNode
            Dim noNOME_ITEM_PRODMED_RETORNO As XmlNode
            Dim noIDTIPOITEM_RETORNO As XmlNode
            Dim noCOD_PRODMED_RETORNO As XmlNode
            Dim noID_PRONTU_PAC_PRESCRICAO As XmlNode
            Dim noTIPO_RETORNO As XmlNode
            Dim noDESCR_RETORNO As XmlNode
            Dim noOBS_RETORNO As XmlNode
            Dim noPOSOLOGIA_RETORNO As XmlNode
            Dim noDESCR_DIAG_CID_PRODMED_RETORNO As XmlNode
            Dim noDESCR_QUESTAO As XmlNode
            Dim noID_PRONTU_PAC_ANAMNESE As XmlNode
            Dim noCATEGORIA_ANAMNESE As XmlNode
            Dim noVLR_INIC_ANAMNESE As XmlNode
            Dim noID_PROD_MED_EXAME_ANAMNESE As XmlNode
            Dim noDT_ATEND_ORDER As XmlNode
            Dim pathAnamnese As String
            Dim documentoXMLAnamnese As XmlDocument
            Dim objFuncao As Funcao
            Dim conteudoAnamnese As StringBuilder
            Dim conteudoAnamneseDescript As StringBuilder
            Dim objXMLWrite As StreamWriter
            Dim conteudoAnamneseEncrypt As StringBuilder

            pathAnamnese = pathXML & "\anamnese.xml"
            documentoXMLAnamnese = New XmlDocument
            ' A separate Funcao instance performs the decrypt and encrypt; neither method reads
            ' instance state, so any instance gives the same result.
            objFuncao = New Funcao

            conteudoAnamnese = New StringBuilder
            ' There is no existence check: a missing anamnese.xml throws here and reaches the
            ' caller through the Catch.
            conteudoAnamnese.Append(File.ReadAllText(pathAnamnese))
            conteudoAnamneseDescript = New StringBuilder
            conteudoAnamneseDescript.Append(objFuncao.DecryptXML(conteudoAnamnese, chave))
            documentoXMLAnamnese.LoadXml(conteudoAnamneseDescript.ToString())

            'HISTCONSULTA
            noVar = documentoXMLAnamnese.CreateElement("HISTCONSULTA")
            noID_PESSOA_PAC_RESUMO_CONSULTA = documentoXMLAnamnese.CreateElement("ID_PESSOA")
            noDT_ATEND = documentoXMLAnamnese.CreateElement("DT_ATEND")
            ' idProntuPac links the five groups: it is stored as ID_PROD_MED here and in
            ' HISTPRODMES, as ID_PRONTU_PAC in RESANAMNESE, as ID_PROD_MED_PRESCRICAO in RETORNO
            ' and as ID_PROD_MED_EXAME in SERVDIAGTER.
            noID_PRONTU_PAC_ANAMNESE = documentoXMLAnamnese.CreateElement("ID_PROD_MED")
            noDT_ATEND_ORDER = documentoXMLAnamnese.CreateElement("DT_ATEND_ORDER")

            noID_PESSOA_PAC_RESUMO_CONSULTA.InnerText = idPessoaPac
            ' Convert.ToDateTime parses dtAtend with the current culture and throws
            ' FormatException on unparsable text before anything is saved. The output is day,
            ' month, four-digit year and 24-hour time, with the culture's own date and time
            ' separators standing in for "/" and ":".
            noDT_ATEND.InnerText = Convert.ToDateTime(dtAtend).ToString("dd/MM/yyyy HH:mm")
            noID_PRONTU_PAC_ANAMNESE.InnerText = idProntuPac
            ' DT_ATEND_ORDER keeps dtAtend exactly as passed, beside the reformatted display
            ' value.
            noDT_ATEND_ORDER.InnerText = dtAtend


            noVar.AppendChild(noID_PESSOA_PAC_RESUMO_CONSULTA)
            noVar.AppendChild(noDT_ATEND)
            noVar.AppendChild(noID_PRONTU_PAC_ANAMNESE)
            noVar.AppendChild(noDT_ATEND_ORDER)
            ' AppendChild returns the node it added, which lets the new ID_EXEC element get its
            ' text in the same statement.
            noVar.AppendChild(documentoXMLAnamnese.CreateElement("ID_EXEC")).InnerText = idExec
            ' SelectSingleNode returns the first ANAMNESE; if the document has none, the result is
            ' Nothing, the call throws and the file is not rewritten.
            documentoXMLAnamnese.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(noVar)

            'HISTPRODMES
            noVar = documentoXMLAnamnese.CreateElement("HISTPRODMES")
            noID_PESSOA_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("ID_PESSOA")
            ' Here the date is stored as the raw dtAtend string, unlike the formatted DT_ATEND of
            ' HISTCONSULTA.
            noDT_ATEND = documentoXMLAnamnese.CreateElement("DT_ATEND_PAC")
            noNOME_SOLICIT_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("NOME_SOLICIT")
            noCOD_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("ID_PROD_MED")
            noCOD_DIAG_CID_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("COD_DIAG_CID_SOLICITACAO")
            noDESCR_DIAG_CID_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("DESCR_CID_SOLICITACAO")
            noNOME_PACIENTE_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("NOME_PACIENTE")
            noID_AGENDA_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("ID_AGENDA")

            ' idPessoaPac goes into the ID_PESSOA of all five groups.
            noID_PESSOA_PRODMED_RETORNO.InnerText = idPessoaPac
            noDT_ATEND.InnerText = dtAtend
            noNOME_SOLICIT_PRODMED_RETORNO.InnerText = ""
            noCOD_PRODMED_RETORNO.InnerText = idProntuPac
            ' The primary CID code and description appear here and again in SERVDIAGTER; the
            ' secondary CID goes only to SERVDIAGTER.
            noCOD_DIAG_CID_PRODMED_RETORNO.InnerText = cidPrincipal
            noDESCR_DIAG_CID_PRODMED_RETORNO.InnerText = cidPrincipalDesc
            noNOME_PACIENTE_PRODMED_RETORNO.InnerText = nomePaciente
            noID_AGENDA_RESUMOCONSULTA.InnerText = idAgenda


            noVar.AppendChild(noID_PESSOA_PRODMED_RETORNO)
            noVar.AppendChild(noDT_ATEND)
            noVar.AppendChild(noNOME_SOLICIT_PRODMED_RETORNO)
            noVar.AppendChild(noCOD_PRODMED_RETORNO)
            noVar.AppendChild(noCOD_DIAG_CID_PRODMED_RETORNO)
            noVar.AppendChild(noDESCR_DIAG_CID_PRODMED_RETORNO)
            noVar.AppendChild(noNOME_PACIENTE_PRODMED_RETORNO)
            noVar.AppendChild(noID_AGENDA_RESUMOCONSULTA)
            ' ID_EXEC with idExec is written in HISTCONSULTA and HISTPRODMES only.
            noVar.AppendChild(documentoXMLAnamnese.CreateElement("ID_EXEC")).InnerText = idExec
            ' The patient record and its report also read these; the upload has no value for them.
            For Each campo As String In New String() {"SEXO", "DT_NASCIMENTO", "DESCR_ESPEC"}
                noVar.AppendChild(documentoXMLAnamnese.CreateElement(campo))
            Next
            documentoXMLAnamnese.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(noVar)

            'RESANAMNESE
            noVar = documentoXMLAnamnese.CreateElement("RESANAMNESE")
            noID_PESSOA_PAC_RESUMO_CONSULTA = documentoXMLAnamnese.CreateElement("ID_PESSOA")
            noDESCR_QUESTAO = documentoXMLAnamnese.CreateElement("DESCR_QUESTAO")
            noVLR_INIC_ANAMNESE = documentoXMLAnamnese.CreateElement("VLR_INIC")
            noID_PRONTU_PAC_ANAMNESE = documentoXMLAnamnese.CreateElement("ID_PRONTU_PAC")
            noCATEGORIA_ANAMNESE = documentoXMLAnamnese.CreateElement("CATEGORIA")

            noID_PESSOA_PAC_RESUMO_CONSULTA.InnerText = idPessoaPac
            ' One RESANAMNESE is written per call, carrying the whole anamnesis text as a single
            ' DESCR_QUESTAO with empty VLR_INIC and CATEGORIA.
            noDESCR_QUESTAO.InnerText = descrAnamnese
            noVLR_INIC_ANAMNESE.InnerText = ""
            noID_PRONTU_PAC_ANAMNESE.InnerText = idProntuPac
            noCATEGORIA_ANAMNESE.InnerText = ""

            noVar.AppendChild(noID_PESSOA_PAC_RESUMO_CONSULTA)
            noVar.AppendChild(noDESCR_QUESTAO)
            noVar.AppendChild(noVLR_INIC_ANAMNESE)
            noVar.AppendChild(noID_PRONTU_PAC_ANAMNESE)
            noVar.AppendChild(noCATEGORIA_ANAMNESE)
            documentoXMLAnamnese.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(noVar)

            'RETORNO
            noVar = documentoXMLAnamnese.CreateElement("RETORNO")
            noID_PESSOA_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("ID_PESSOA")
            noTIPO_RETORNO = documentoXMLAnamnese.CreateElement("TIPO")
            noDESCR_RETORNO = documentoXMLAnamnese.CreateElement("DESCR")
            noNOME_ITEM_PRODMED_RETORNO = documentoXMLAnamnese.CreateElement("NOME_ITEM")
            noIDTIPOITEM_RETORNO = documentoXMLAnamnese.CreateElement("IDTIPOITEM")
            noPOSOLOGIA_RETORNO = documentoXMLAnamnese.CreateElement("POSOLOGIA")
            noOBS_RETORNO = documentoXMLAnamnese.CreateElement("OBS")
            noID_PRONTU_PAC_PRESCRICAO = documentoXMLAnamnese.CreateElement("ID_PROD_MED_PRESCRICAO")

            noID_PESSOA_PRODMED_RETORNO.InnerText = idPessoaPac
            ' RETORNO holds only idPessoaPac and idProntuPac; its other fields are written empty.
            noTIPO_RETORNO.InnerText = ""
            noDESCR_RETORNO.InnerText = ""
            noNOME_ITEM_PRODMED_RETORNO.InnerText = ""
            noIDTIPOITEM_RETORNO.InnerText = ""
            noPOSOLOGIA_RETORNO.InnerText = ""
            noOBS_RETORNO.InnerText = ""
            noID_PRONTU_PAC_PRESCRICAO.InnerText = idProntuPac

            ' The node is attached before its children are added; because the document holds a
            ' live reference, the children appended next still end up inside it.
            documentoXMLAnamnese.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(noVar)
            noVar.AppendChild(noID_PESSOA_PRODMED_RETORNO)
            noVar.AppendChild(noTIPO_RETORNO)
            noVar.AppendChild(noDESCR_RETORNO)
            noVar.AppendChild(noNOME_ITEM_PRODMED_RETORNO)
            noVar.AppendChild(noIDTIPOITEM_RETORNO)
            noVar.AppendChild(noPOSOLOGIA_RETORNO)
            noVar.AppendChild(noOBS_RETORNO)
            noVar.AppendChild(noID_PRONTU_PAC_PRESCRICAO)
            documentoXMLAnamnese.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(noVar)

            'SERVDIAGTER
            noVar = documentoXMLAnamnese.CreateElement("SERVDIAGTER")
            noID_PESSOA_PAC_RESUMO_CONSULTA = documentoXMLAnamnese.CreateElement("ID_PESSOA")
            noCOD_PROCED_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("COD_PROCED")
            noDESCR_PROCED_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("DESCR_PROCED")
            noTXT_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("TXT")
            noCOD_DIAG_CID_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("COD_DIAG_CID")
            noDESCR_DIAG_CID_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("DESCR_DIAG_CID")
            noCOD_DIAG_CID_SECUNDARIO_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("COD_DIAG_CID_SECUNDARIO")
            noDESCR_DIAG_CID_SECUNDARIO_RESUMOCONSULTA = documentoXMLAnamnese.CreateElement("DESCR_DIAG_CID_SECUNDARIO")
            noID_PROD_MED_EXAME_ANAMNESE = documentoXMLAnamnese.CreateElement("ID_PROD_MED_EXAME")

            noID_PESSOA_PAC_RESUMO_CONSULTA.InnerText = idPessoaPac
            noCOD_PROCED_RESUMOCONSULTA.InnerText = ""
            noDESCR_PROCED_RESUMOCONSULTA.InnerText = ""
            ' TXT carries txtDiag, while COD_PROCED and DESCR_PROCED stay empty.
            noTXT_RESUMOCONSULTA.InnerText = txtDiag
            noCOD_DIAG_CID_RESUMOCONSULTA.InnerText = cidPrincipal
            noDESCR_DIAG_CID_RESUMOCONSULTA.InnerText = cidPrincipalDesc
            noCOD_DIAG_CID_SECUNDARIO_RESUMOCONSULTA.InnerText = cidSecundario
            noDESCR_DIAG_CID_SECUNDARIO_RESUMOCONSULTA.InnerText = cidSecundarioDesc
            ' ID_PROD_MED_EXAME repeats idProntuPac, tying the diagnosis to the other groups of
            ' this call.
            noID_PROD_MED_EXAME_ANAMNESE.InnerText = idProntuPac

            noVar.AppendChild(noID_PESSOA_PAC_RESUMO_CONSULTA)
            noVar.AppendChild(noCOD_PROCED_RESUMOCONSULTA)
            noVar.AppendChild(noDESCR_PROCED_RESUMOCONSULTA)
            noVar.AppendChild(noTXT_RESUMOCONSULTA)
            noVar.AppendChild(noCOD_DIAG_CID_RESUMOCONSULTA)
            noVar.AppendChild(noDESCR_DIAG_CID_RESUMOCONSULTA)
            noVar.AppendChild(noCOD_DIAG_CID_SECUNDARIO_RESUMOCONSULTA)
            noVar.AppendChild(noDESCR_DIAG_CID_SECUNDARIO_RESUMOCONSULTA)
            noVar.AppendChild(noID_PROD_MED_EXAME_ANAMNESE)
            documentoXMLAnamnese.SelectSingleNode("/PEPOFFLINE/ANAMNESE").AppendChild(noVar)

            conteudoAnamnese = New StringBuilder
            ' OuterXml serializes the entire document, earlier records included, so every call
            ' rewrites the full file rather than appending to it.
            conteudoAnamnese.Append(documentoXMLAnamnese.OuterXml)
            conteudoAnamneseEncrypt = New StringBuilder
            conteudoAnamneseEncrypt.Append(objFuncao.EncryptXML(conteudoAnamnese, chave))
            'grava informações criptografadas no arquivo XML
            objXMLWrite = File.CreateText((pathXML & "/anamnese.xml"))
            objXMLWrite.Write(conteudoAnamneseEncrypt.ToString)
            objXMLWrite.Flush()
            objXMLWrite.Close()
        Catch ex As Exception
            ' The exception is passed on to the caller; failures before CreateText leave the
            ' stored file as it was.
            Throw ex
        End Try
        
    End Sub
    ''' <summary>
    ''' Maps 0 to Sunday through 6 to Saturday in Portuguese, the same numbering as DayOfWeek, so
    ''' CInt(date.DayOfWeek) = 3 gives "Quarta-Feira". Any other index throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function getDiaSemana(ByVal diaSemana As Integer) As String
        Dim nomesDias As New List(Of String)
        nomesDias.Add("Domingo")
        nomesDias.Add("Segunda-Feira")
        nomesDias.Add("Terça-Feira")
        nomesDias.Add("Quarta-Feira")
        nomesDias.Add("Quinta-Feira")
        nomesDias.Add("Sexta-Feira")
        nomesDias.Add("Sábado")
        Return nomesDias.Item(diaSemana)
    End Function

    ''' <summary>
    ''' Points the given WebBrowser control at pathInstalador. A relative or malformed path makes
    ''' the Uri constructor throw UriFormatException, while an absolute local path becomes a file
    ''' URI.
    ''' </summary>
    Public Shared Sub downloadPepOffline(ByVal pathInstalador As String, ByVal webBrowser As WebBrowser)

        webBrowser.Url = New Uri(pathInstalador)
    End Sub

    ''' <summary>
    ''' Converts the text to UTF-8, encrypts it with DES in the provider's default CBC mode and
    ''' PKCS7 padding, and returns the ciphertext as Base64; DecryptXML reverses each step. The key
    ''' is the UTF-8 bytes of chave, which DES requires to be exactly 8 bytes, such as eight ASCII
    ''' characters.
    ''' </summary>
    Public Function EncryptXML(ByVal XMLSTR As StringBuilder, ByVal chave As String) As String
        'Declare variaveis
        Dim Desproviderc As Security.Cryptography.DESCryptoServiceProvider
        Dim ByteArray() As Byte
        Dim CryptoS As Security.Cryptography.CryptoStream
        ' The IV must be byte-for-byte the one in DecryptXML; changing either makes every file
        ' already written unreadable.
        Dim rgbIV As Byte() = New Byte(7) {18, 52, 86, 120, 144, 171, 205, 239}
        Dim KeyV As Byte() = Text.Encoding.UTF8.GetBytes(chave)
        Dim ms As IO.MemoryStream
        Dim ResultString As String

        ' Padding rounds the ciphertext up to the next multiple of 8 bytes: 20 bytes of XML become
        ' 24, which Base64 writes as 32 characters. An exact 16 gains a full block and also
        ' becomes 24.
        Try
            'Cria o objeto DES
            Desproviderc = New Security.Cryptography.DESCryptoServiceProvider

            'Associa o texto a ser criptografado na Varial Byte
            ByteArray = Text.Encoding.UTF8.GetBytes(XMLSTR.ToString)
            'Cria um espaço para o tamanho da informação a ser Criptografado
            ms = New IO.MemoryStream
            'Cria o Objeto auxiliar para Criptografar
            CryptoS = New Security.Cryptography.CryptoStream(ms, Desproviderc.CreateEncryptor(KeyV, rgbIV), Security.Cryptography.CryptoStreamMode.Write)
            'Escreve a Informação Criptografada no Objeto criado sem criptografar(ms)
            CryptoS.Write(ByteArray, 0, ByteArray.Length)
            'Trecho necessario para finalizar o processo de criptografia.
            CryptoS.FlushFinalBlock()
            'Passa a informação Criptografada
            ResultString = Convert.ToBase64String(ms.ToArray)
        Catch ex As Exception
            ResultString = ex.Message.ToString
        End Try

        Return ResultString

    End Function

    ''' <summary>
    ''' Decodes the Base64 text, decrypts it with the same DES key and IV as EncryptXML, and returns
    ''' the UTF-8 string that callers load with XmlDocument.LoadXml. Text that is not valid Base64
    ''' throws FormatException, and a chave that is not 8 bytes throws when the decryptor is
    ''' created.
    ''' </summary>
    Public Function DecryptXML(ByVal XMLSTR As StringBuilder, ByVal chave As String) As String
        'Declare variaveis
        Dim Desproviderc As Security.Cryptography.DESCryptoServiceProvider
        Dim ByteArray() As Byte
        Dim CryptoS As Security.Cryptography.CryptoStream
        Dim rgbIV As Byte() = New Byte(7) {18, 52, 86, 120, 144, 171, 205, 239}
        Dim KeyV As Byte() = Text.Encoding.UTF8.GetBytes(chave)
        Dim ms As IO.MemoryStream
        Dim ResultString As String

        ' A wrong key or a damaged file reaches the caller as the error it is.
        'Cria o objeto DES
        Desproviderc = New Security.Cryptography.DESCryptoServiceProvider

        'Associa o texto a ser Descriptografado na Varial Byte
        ByteArray = Convert.FromBase64String(XMLSTR.ToString)
        'Cria um espaço para o tamanho da informação a ser Descriptografado
        ms = New IO.MemoryStream
        'Cria o Objeto auxiliar para Descriptografar
        CryptoS = New Security.Cryptography.CryptoStream(ms, Desproviderc.CreateDecryptor(KeyV, rgbIV), Security.Cryptography.CryptoStreamMode.Write)
        'Escreve a Informação Criptografada no Objeto criado sem criptografar(ms)
        CryptoS.Write(ByteArray, 0, ByteArray.Length)
        'Trecho necessario para finalizar o processo de Descriptografia.
        CryptoS.FlushFinalBlock()
        'Passa a informação Descriptografada
        ResultString = Text.Encoding.UTF8.GetString(ms.ToArray)

        Return ResultString

    End Function

End Class
