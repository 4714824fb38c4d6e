''' <summary>
''' Calls the business layer directly, with no forms: the XML cipher round trip, the ATENDIDO flag
''' that atualizarStatusAgenda sets and clears on the agenda, and inserirAnamnese adding a
''' consultation to the patient history. Each data test takes a fresh folder from NovaPasta and
''' writes the XML files it needs with Gravar. It then calls the BLL method with that folder and
''' Chave, and reads the result back with Ler and XPath.
''' </summary>
Public Class BLLTests

    <Fact>
    Public Sub EncryptXML_e_DecryptXML_devolvem_o_texto_com_a_chave_configurada()
        Dim f As New BLL.Funcao
        Dim xml As String = "<PEPOFFLINE><INFOSISTEMA><VERSAO>1.0.0</VERSAO></INFOSISTEMA></PEPOFFLINE>"
        Dim cifrado As String = f.EncryptXML(New Text.StringBuilder(xml), Chave)

        ' The plain tag must not appear in the cipher, and decrypting with the same key must give
        ' back the exact text. A different key must throw rather than return garbled text.
        Assert.DoesNotContain("VERSAO", cifrado)
        Assert.Equal(xml, f.DecryptXML(New Text.StringBuilder(cifrado), Chave))
        Assert.ThrowsAny(Of Exception)(Function() f.DecryptXML(New Text.StringBuilder(cifrado), "outra123"))
    End Sub

    Private Const Resumo As String = "<PEPOFFLINE><RESUMOCONSULTA><ID_AGENDA>1001</ID_AGENDA></RESUMOCONSULTA></PEPOFFLINE>"
    Private Const Diagnostico As String = "<PEPOFFLINE><DIAGNOSTICO><ID_AGENDA>1001</ID_AGENDA></DIAGNOSTICO></PEPOFFLINE>"

    ''' <summary>
    ''' SelectSingleNode gives Nothing when agenda 1001 has no ATENDIDO node, so a missing row ends
    ''' in a NullReferenceException rather than a failed equality.
    ''' </summary>
    Private Function Atendido(ByVal dados As String) As String
        Return Ler(dados, "agenda.xml").SelectSingleNode("/PEPOFFLINE/AGENDA[ID_AGENDA=1001]/ATENDIDO").InnerText
    End Function

    <Fact>
    Public Sub atualizarStatusAgenda_marca_e_desmarca_o_atendimento()
        Dim dados As String = NovaPasta()
        Gravar(dados, "resumoconsulta.xml", Resumo)
        Gravar(dados, "diagnostico.xml", Diagnostico)

        ' Both the summary and the diagnosis of agenda 1001 are on file, so U can set the flag to
        ' S; D then leaves it as empty text.
        Call New BLL.Agenda().atualizarStatusAgenda("U", "1001", dados, Chave)
        Assert.Equal("S", Atendido(dados))

        Call New BLL.Agenda().atualizarStatusAgenda("D", "1001", dados, Chave)
        Assert.Equal("", Atendido(dados))
    End Sub

    <Theory>
    <InlineData("resumoconsulta.xml", Resumo)>
    <InlineData("diagnostico.xml", Diagnostico)>
    Public Sub atualizarStatusAgenda_nao_marca_sem_resumo_e_diagnostico(ByVal arquivo As String, ByVal xml As String)
        ' Each case writes only one of the two files, and U must then leave the flag empty,
        ' because it needs both.
        Dim dados As String = NovaPasta()
        Gravar(dados, arquivo, xml)

        Call New BLL.Agenda().atualizarStatusAgenda("U", "1001", dados, Chave)

        Assert.Equal("", Atendido(dados))
    End Sub

    <Fact>
    Public Sub inserirAnamnese_acrescenta_a_consulta_ao_historico()
        Dim dados As String = NovaPasta()

        ' The arguments are positional. ID 8001 shows up as ID_PROD_MED in both history rows, as
        ' ID_PRONTU_PAC in the answer row and as ID_PROD_MED_EXAME in the CID row.
        Call New BLL.Funcao().inserirAnamnese("8001", "9002", "1002", "15/12/2026 08:40:00", "Tosse seca", "MARIA OLIVEIRA", "J02", "FARINGITE AGUDA", "", "", "FARINGITE", dados, Chave, "101")

        Dim doc As XmlDocument = Ler(dados, "anamnese.xml")
        ' The seconds of the given time are dropped when it is stored, so 08:40:00 becomes 08:40.
        Assert.Equal("15/12/2026 08:40", doc.SelectSingleNode("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PROD_MED=8001]/DT_ATEND").InnerText)
        Assert.Equal("MARIA OLIVEIRA", doc.SelectSingleNode("/PEPOFFLINE/ANAMNESE/HISTPRODMES[ID_PROD_MED=8001]/NOME_PACIENTE").InnerText)
        Assert.Equal("Tosse seca", doc.SelectSingleNode("/PEPOFFLINE/ANAMNESE/RESANAMNESE[ID_PRONTU_PAC=8001]/DESCR_QUESTAO").InnerText)
        Assert.Equal("J02", doc.SelectSingleNode("/PEPOFFLINE/ANAMNESE/SERVDIAGTER[ID_PROD_MED_EXAME=8001]/COD_DIAG_CID").InnerText)
        ' Person 9001 still has two consultations after the insert, so adding this one leaves the
        ' rest of the history untouched.
        Assert.Equal(2, doc.SelectNodes("/PEPOFFLINE/ANAMNESE/HISTCONSULTA[ID_PESSOA=9001]").Count)
    End Sub

End Class
