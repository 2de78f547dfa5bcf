''' <summary>
''' The two prints of the cascade production order: the order itself and its missing items, as
''' the production order screen (frm_Ordem_Producao) prints them.
''' </summary>
Partial Public Class frm_Ordem_Producao_Cascata

    ''' <summary>
    ''' Prints the order in lbl_Cod. The print settings dialog comes first, then the report filter,
    ''' then the report itself.
    ''' </summary>
    Private Sub btn_Imprimir_OP_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_OP.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Selects only this order in the report. For example, order 57 gives
            ' {SEL_ORDEM_PRODUCAO.CD_ENTRADA} = 57.
            Ds_Formula_Relatorio = "{SEL_ORDEM_PRODUCAO.CD_ENTRADA} = " & CLng(lbl_Cod.Text)

            Centra_Relatorio("rel_Ordem_Producao.lay", "DADOS DA ORDEM DE PRODUÇÃO.", "Relatório de Ordem de Produção")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: the user's old rows are deleted, this order's missing items
    ''' are written, the print settings dialog opens, then the report runs on the temporary table.
    ''' </summary>
    Private Sub ImprimirItensFaltantesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirItensFaltantesToolStripMenuItem.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The user's previous missing-items rows are dropped before VerificarQuantidadeFaltante
            ' writes this order's.
            Executar_Consulta("DELETE FROM DBO.TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            VerificarQuantidadeFaltante()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The temporary table can hold rows of other users as well, so the report filter
            ' narrows it to this order's rows.
            Ds_Formula_Relatorio = "{TMP_REL_ORDEM_PRODUCAO_ITENS_FALTANTES.CD_ENTRADA} = " & CLng(lbl_Cod.Text)

            Centra_Relatorio("rel_Ordem_Producao_Itens_Faltantes.lay", "DADOS DA ORDEM DE PRODUÇÃO - ITENS FALTANTES.", "Relatório de Ordem de Produção - Itens faltantes", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
