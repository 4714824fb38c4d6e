''' <summary>
''' Checks that the main MDI window, shown with no profile set, is visible with its menu strip
''' hidden, the agenda menu item disabled, and a login form open among its MDI children.
''' </summary>
Public Class MDIParent1Tests

    <Fact>
    Public Sub A_janela_principal_abre_com_os_menus_ocultos_e_o_login()
        NovaPasta()
        perfil = Nothing
        Dim janela As MDIParent1 = Global.PepOffLine.My.MyProject.Forms.MDIParent1
        Try
            janela.Show()
            Application.DoEvents()

            Assert.True(janela.Visible)
            Assert.False(janela.MenuStrip.Visible)
            Assert.False(janela.MenuStrip.Items("fmAgenda").Enabled)
            Assert.Contains(janela.MdiChildren, Function(f) TypeOf f Is frmLogin)
        Finally
            janela.Dispose()
        End Try
    End Sub

End Class
