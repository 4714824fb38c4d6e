Imports System.IO
Imports System.Text
Imports System.Xml

Public Class Agenda

    ''' <summary>
    ''' Marks or clears the ATENDIDO flag of one appointment inside the encrypted agenda.xml.
    ''' Operacao "U" writes "S", "D" writes an empty value, and any other code changes nothing but
    ''' still rewrites the file. The whole file is decrypted with chave, edited as an XmlDocument
    ''' and written back encrypted with the same key.
    ''' </summary>
    Public Sub atualizarStatusAgenda(ByVal operacao As String, ByVal idAgenda As String, ByVal pathXML As String, ByVal chave As String)

        Dim documentoXMLAgenda As XmlDocument
        Dim pathAgenda As String
        Dim objFuncao As Funcao

        Dim conteudoAgenda As StringBuilder
        Dim conteudoAgendaDescript As StringBuilder

        Dim objXMLWrite As StreamWriter
        Dim conteudoAgendaEncrypt As StringBuilder

        ' Acts only once both the consultation summary and the diagnosis for idAgenda have been
        ' saved; otherwise no file is opened for writing.
        If verificarCadastrosParaAtualizacao(idAgenda, pathXML, chave) = True Then

            pathAgenda = pathXML & "\agenda.xml"

            ' Without an agenda file there is nothing to update, so the call returns without
            ' error.
            If File.Exists(pathAgenda) Then
                documentoXMLAgenda = New XmlDocument

                objFuncao = New Funcao
                conteudoAgenda = New StringBuilder
                conteudoAgenda.Append(File.ReadAllText(pathAgenda))
                conteudoAgendaDescript = New StringBuilder
                ' There is no Try here, so a decryption or XML parsing failure propagates to the
                ' caller before anything is written.
                conteudoAgendaDescript.Append(objFuncao.DecryptXML(conteudoAgenda, chave))
                documentoXMLAgenda.LoadXml(conteudoAgendaDescript.ToString())
                Dim no As XmlNode
                no = documentoXMLAgenda.SelectSingleNode("/PEPOFFLINE")
                ' An empty root means there are no appointments, and the file is left as it is.
                If no.ChildNodes.Count > 0 Then
                    Dim nos As XmlNode
                    ' idAgenda is inserted unquoted, so XPath compares numerically: "42" matches
                    ' an ID_AGENDA holding 42 and also one holding 042. Only the first matching
                    ' AGENDA is changed.
                    nos = documentoXMLAgenda.SelectSingleNode("/PEPOFFLINE/AGENDA[ID_AGENDA=" & idAgenda.ToString() & "]")
                    ' An agenda without this appointment, such as one imported after the visit, has
                    ' nothing to mark.
                    If IsNothing(nos) = False Then
                        If operacao = "U" Then
                            nos.SelectSingleNode("./ATENDIDO").InnerText = "S"
                        ElseIf operacao = "D" Then
                            nos.SelectSingleNode("./ATENDIDO").InnerText = String.Empty
                        End If
                    End If
                    ' Encrypted from the document in memory: the plain XML never reaches the disk.
                    conteudoAgenda = New StringBuilder
                    conteudoAgenda.Append(documentoXMLAgenda.OuterXml)
                    conteudoAgendaEncrypt = New StringBuilder
                    conteudoAgendaEncrypt.Append(objFuncao.EncryptXML(conteudoAgenda, chave))
                    'grava informações criptografadas no arquivo XML
                    objXMLWrite = File.CreateText((pathXML & "/agenda.xml"))
                    objXMLWrite.Write(conteudoAgendaEncrypt.ToString)
                    ' Flush and Close release the handle so the next decrypt of agenda.xml reads
                    ' the complete ciphertext.
                    objXMLWrite.Flush()
                    objXMLWrite.Close()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when resumoconsulta.xml and diagnostico.xml both exist and each holds a
    ''' record whose ID_AGENDA matches idAgenda numerically, as in the agenda lookup; a missing file
    ''' or record gives False. Both files are decrypted with the same key as the agenda.
    ''' </summary>
    Private Function verificarCadastrosParaAtualizacao(ByVal idAgenda As String, ByVal pathXML As String, ByVal chave As String) As Boolean
        Dim pathResumConsulta As String = pathXML & "\resumoconsulta.xml"
        Dim documentoXMLResConsulta As XmlDocument = New XmlDocument
        Dim pathDiag As String = pathXML & "\diagnostico.xml"
        Dim documentoXMLDiagnostico As New XmlDocument

        Dim existeResumoAtend As Boolean = False
        Dim existeDiagnostico As Boolean = False

        If File.Exists(pathResumConsulta) = True Then
            Dim objFuncao As New Funcao
            Dim conteudoAgenda As New StringBuilder
            conteudoAgenda.Append(File.ReadAllText(pathResumConsulta))
            Dim conteudoAgendaDescript As New StringBuilder
            conteudoAgendaDescript.Append(objFuncao.DecryptXML(conteudoAgenda, chave))
            documentoXMLResConsulta.LoadXml(conteudoAgendaDescript.ToString())
            Dim noResConsulta As XmlNode
            noResConsulta = documentoXMLResConsulta.SelectSingleNode("/PEPOFFLINE/RESUMOCONSULTA[ID_AGENDA=" & idAgenda & "]")
            If IsNothing(noResConsulta) = False Then
                existeResumoAtend = True
            Else
                existeResumoAtend = False
            End If
        Else
            existeResumoAtend = False
        End If

        If File.Exists(pathDiag) = True Then
            Dim objFuncao As New Funcao
            Dim conteudoAgenda As New StringBuilder
            conteudoAgenda.Append(File.ReadAllText(pathDiag))
            Dim conteudoAgendaDescript As New StringBuilder
            conteudoAgendaDescript.Append(objFuncao.DecryptXML(conteudoAgenda, chave))
            documentoXMLDiagnostico.LoadXml(conteudoAgendaDescript.ToString())
            Dim noDiagnostico As XmlNode
            noDiagnostico = documentoXMLDiagnostico.SelectSingleNode("/PEPOFFLINE/DIAGNOSTICO[ID_AGENDA=" & idAgenda & "]")
            If IsNothing(noDiagnostico) = False Then
                existeDiagnostico = True
            Else
                existeDiagnostico = False
            End If
        Else
            existeDiagnostico = False
        End If

        ' For example, a saved summary without a diagnosis gives False, and the agenda stays
        ' unmarked.
        If existeResumoAtend = True And existeDiagnostico = True Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
