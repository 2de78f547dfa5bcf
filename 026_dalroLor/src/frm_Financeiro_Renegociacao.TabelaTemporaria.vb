Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The account the original titles are settled in when the form of payment or wallet changes
    ''' starts as the branch's default receiving account.
    ''' </summary>
    Private Sub ObterContaCorrenteFilial()
        Dim conta = retornarValorConsulta(Of Long)("SELECT ISNULL(CD_CONTA_CORRENTE_PADRAO, 0) FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = " & CLng(Codigo_Filial) & " AND CD_EMPRESA = " & CLng(Codigo_Empresa), 0, False)
        If conta <= 0 Then Exit Sub
        txtContaCorrenteRenegociacao.Text = conta
        BuscaNomePesquisaSecundaria(CStr(conta), "TBL_FINANCEIRO_CONTA_CORRENTE", lblContaCorrenteRenegociacao, txtContaCorrenteRenegociacao, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", False, False)
    End Sub

    ''' <summary>
    ''' Writes the ticks of the grid to this user's rows of TMP_FINANCEIRO_RENEGOCIACAO and
    ''' renegotiates the ticked instalments. The payment service check runs when the slip agreement
    ''' issues through it.
    ''' </summary>
    Private Sub Atualiza_Tabela_Temporaria()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            dgv_Pesquisa.EndEdit()

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela Temporária."
            Application.DoEvents()

            For Each registro As DataGridViewRow In dgv_Pesquisa.Rows
                Dim atualizar = Not IsDBNull(registro.Cells("X_ATUALIZAR").Value) AndAlso CBool(registro.Cells("X_ATUALIZAR").Value)
                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_RENEGOCIACAO SET X_ATUALIZAR = " & If(atualizar, 1, 0) &
                                " WHERE CD_LANCAMENTO = " & CLng(registro.Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(registro.Cells("NR_PARCELA").Value) &
                                " AND CD_USUARIO = " & CLng(Codigo_Usuario))
            Next

            Dim utilizaPagarme As Boolean = False
            If IsNumeric(txt_Convenio.Text) Then
                Dim convenio = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Financeiro.Convenio)($"CD_CONVENIO = {CLng(txt_Convenio.Text)}")
                utilizaPagarme = convenio IsNot Nothing AndAlso convenio.BoletoMundiPagg
            End If

            Atualizar_Titulos(utilizaPagarme)
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
