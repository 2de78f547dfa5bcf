' Builds the filter formula for one of two printed reports of the declaration shown on the form.
' It then passes the formula, a layout file and titles to the shared report routine. The main
' window's status text shows a waiting message while this runs and reads "Pronto." afterwards.
Partial Public Class DeclaracaoImportacaoView

    ''' <summary>
    ''' Prints through the program's report plumbing: 0 the import declaration on screen
    ''' (SEL_DECLARACAO_IMPORTACAO), 1 the invoice items generated from its DI
    ''' (SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO).
    ''' </summary>
    Private Sub Relatorio(ByVal Cod_Relatorio As Long)
        frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
        Application.DoEvents()

        Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

        Select Case Cod_Relatorio
            Case 0
                ' CLng throws if the code label does not hold a number, for example on a form with
                ' no declaration loaded.
                Ds_Formula_Relatorio = "{SEL_DECLARACAO_IMPORTACAO.ID} = " & CLng(lblCodigo.Text)
                Centra_Relatorio("rel_Declaracao_Importacao.lay", "DECLARAÇÃO DE IMPORTAÇÃO.", "Declaração de Importação", Nothing, "", 0)
            Case 1
                ' The DI number is trimmed and its single quotes are doubled so it fits inside the
                ' quoted text literal of the formula. This matches the NR_DOCUMENTO_DI that
                ' CriarNota copies into each invoice item.
                Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO.NR_DOCUMENTO_DI} = '" & Replace(Trim(txtNumeroDI.Text), "'", "''") & "'"
                Centra_Relatorio("rel_Declaracao_Importacao_NFe.lay", "NOTA FISCAL DA DECLARAÇÃO DE IMPORTAÇÃO.", "Nota Fiscal da Declaração de Importação", Nothing, "", 0)
        End Select

        frm_Principal.st_Status.Text = "Pronto."
    End Sub

End Class
