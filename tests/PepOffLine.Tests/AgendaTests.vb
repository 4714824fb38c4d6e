''' <summary>
''' Checks frmAgenda against the sample data copied by NovaPasta, signed in with a profile of level
''' "Medico": the rows listed for a doctor, place and date, what a click on each kind of cell opens,
''' and that a note typed in a vacant slot reaches horariovago.xml. Pacientes reads column 6 of
''' dgvAgenda as the patient text of each row. Each test shows the form itself and disposes of it in
''' Finally, while Responder and ComDialogo answer the message boxes and dialogs.
''' </summary>
Public Class AgendaTests

    Private Function Pacientes(ByVal frm As frmAgenda) As String()
        Return frm.dgvAgenda.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(6).Value)).ToArray()
    End Function

    <Fact>
    Public Sub Agenda_lista_as_linhas_do_medico_local_e_data()
        NovaPasta()
        Entrar("Medico")
        Dim frm As New frmAgenda
        Try
            frm.Show()
            ' With the default selection the sample day lists two patients, then a vacant slot and
            ' a blocked slot, in that order, and the vacant-slot tab has two rows.
            Assert.Equal({"JOSE DA SILVA", "MARIA OLIVEIRA", "HORARIO VAGO", "HORARIO BLOQUEADO"}, Pacientes(frm))
            Assert.Equal("Terça-Feira, 15/12/2026", frm.lbData.Text)
            Assert.Equal(2, frm.dgvHorarioVago.Rows.Count)

            ' LerAgenda is called after the combos are set so that the grid is rebuilt from them:
            ' doctor 102 at UNCP 2 has one appointment.
            frm.cboMedico.SelectedValue = 102
            frm.cboUNCP.SelectedValue = 2
            frm.LerAgenda()
            Assert.Equal({"LUCIA FERREIRA"}, Pacientes(frm))

            ' UNCP is still 2 here, so this lists doctor 101 at UNCP 2 on 16/12/2026.
            frm.cboMedico.SelectedValue = 101
            frm.cboData.SelectedValue = "16/12/2026"
            frm.LerAgenda()
            Assert.Equal({"JOSE DA SILVA"}, Pacientes(frm))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Agenda_abre_o_resumo_do_paciente_e_recusa_horario_sem_paciente()
        NovaPasta()
        Entrar("Medico")
        Dim frm As New frmAgenda
        Try
            frm.Show()
            ComDialogo(Of frmResumoConsulta)(Sub() ClicarCelula(frm.dgvAgenda, 6, 0),
                                             Sub(resumo)
                                                 Assert.Equal(1001, resumo.idAgenda)
                                                 Assert.Equal("JOSE DA SILVA", resumo.lbPaciente.Text)
                                                 Assert.Equal("15/12/2026 08:00", resumo.lbData.Text)
                                             End Sub)
            ' Column 15 opens frmAnamnese instead, carrying the patient id of row 0.
            ComDialogo(Of frmAnamnese)(Sub() ClicarCelula(frm.dgvAgenda, 15, 0), Sub(ficha) Assert.Equal("9001", ficha.idPessoa))
            ' Row 2 is the HORARIO VAGO row, so a click on column 14 must show exactly this one
            ' message.
            Assert.Equal({"Nenhum paciente cadastrado para este horário"}, Responder(Sub() ClicarCelula(frm.dgvAgenda, 14, 2)))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Nota_no_horario_vago_e_gravada_no_arquivo()
        Dim dados As String = NovaPasta()
        Entrar("Medico")
        Dim frm As New frmAgenda
        Try
            frm.Show()
            frm.TabControl1.SelectedIndex = 1
            frm.dgvHorarioVago.CurrentCell = frm.dgvHorarioVago.Rows(1).Cells(4)
            ' Committing the edit must save without any message box.
            Assert.Empty(Responder(Sub()
                                       frm.dgvHorarioVago.BeginEdit(True)
                                       frm.dgvHorarioVago.EditingControl.Text = "RESERVADO PARA RETORNO"
                                       frm.dgvHorarioVago.EndEdit()
                                   End Sub))

            ' Row 1 of the vacant-slot grid is the 08:30 slot of 16/12/2026, looked up in the
            ' decrypted file by date and time.
            Assert.Equal("RESERVADO PARA RETORNO", Ler(dados, "horariovago.xml").SelectSingleNode("/PEPOFFLINE/HORARIOVAGO[DATA='16/12/2026'][HORA='08:30']/NOME_PAC").InnerText)
            Assert.Equal("RESERVADO PARA RETORNO", frm.dgvHorarioVago.Rows(1).Cells(4).Value)
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
