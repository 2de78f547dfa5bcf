Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits Form

    ''' <summary>
    ''' Fills cmb_ChavePix with the PIX keys of the supplier in ed_Fornecedor, the default key
    ''' first, after the "Selecione uma Chave Pix." entry that Gravar treats as no key.
    ''' </summary>
    Private Sub BuscaChavesFornecedor()
        Try
            cmb_ChavePix.Items.Clear()
            cmb_ChavePix.Items.Add("Selecione uma Chave Pix.")
            If Not IsNumeric(ed_Fornecedor.Text) Then Exit Sub

            Dim ds As New DataSet
            Call Set_Data_Pesquisa("SELECT DS_CHAVE FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE (CD_ENTIDADE = " & CLng(ed_Fornecedor.Text) & ") ORDER BY X_CHAVE_PADRAO DESC, CD_ENTIDADES_CHAVE_PIX", ds, "TBL_ENTIDADES_CHAVE_PIX", 0)
            For Each Registro As DataRow In ds.Tables("TBL_ENTIDADES_CHAVE_PIX").Rows
                If Not IsDBNull(Registro("DS_CHAVE")) Then cmb_ChavePix.Items.Add(Registro("DS_CHAVE").ToString)
            Next
            cmb_ChavePix.SelectedIndex = 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The name of the cash register (an account of TBL_FINANCEIRO_CONTA_CORRENTE), "" when none
    ''' matches.
    ''' </summary>
    Private Function ObterDescricaoCaixa(ByVal codigoCaixa As Object) As String
        Dim repositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
        Dim caixa = repositorio.ObterCaixaPessoaSelecionado(CInt(codigoCaixa))
        Return If(caixa Is Nothing, "", caixa.Descricao)
    End Function

    ''' <summary>
    ''' After an instalment is saved, offers to spread the difference when the instalments no
    ''' longer add up to the bill value.
    ''' </summary>
    Private Sub VerificarRecalcularParcelas()
        Try
            Dim Vl_Total_Parcelas As Double = retornarValorConsulta(Of Double)("SELECT ISNULL(SUM(VL_PARCELA),0) FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE (CD_LANCAMENTO = " & CLng(ed_Lancamento.Text) & ")", 0, False)
            Dim Vl_Titulo As Double = CDbl(frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text)
            If Math.Round(Vl_Total_Parcelas, 2) = Math.Round(Vl_Titulo, 2) Then Exit Sub
            If MsgBox("A Soma das Parcelas (" & Format(Vl_Total_Parcelas, "Standard") & ") difere do Valor do Título (" & Format(Vl_Titulo, "Standard") & "). Recalcular as Parcelas?",
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Call Procedures.Atualiza_Valor_Parcelas(Me, ed_Lancamento.Text, "0", frm_Financeiro_Titulos_APagar.txt_VlTitulo.Text, "0", Me.dgv_Detalhamento, st_Status, True, frm_Financeiro_Titulos_APagar.txt_FrPagto.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
