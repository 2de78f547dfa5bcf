' Deletes a budget item, resolves a product's CME code through a fallback chain, and checks
' whether an item may be edited or a product repeated. Excluir runs several guards before changing
' anything. It then cancels or deletes the item, depending on the code
' ObterConfiguracaoPafEcfEstado returns for the branch's state, and reruns the form's
' recalculation routines in a fixed order. Busca_CME_Natureza queries up to four sources in turn
' and stops at the first numeric code. The remaining functions read the parent budget form's
' situation text and this form's item grid to decide whether an action goes ahead.
Imports ADODB
Imports Mivorio.Empresarial.BD.Repositorios
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Enderecamentos
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.Entities.Enums.ReformaTributaria
Imports Mivorio.Empresarial.Entities.Enums.Sistema
Imports Mivorio.Empresarial.Entities.Faturamentos
Imports Mivorio.Empresarial.Entities.ReformaTributaria
Imports Mivorio.Empresarial.Entities.ReformaTributaria.Dto
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any guard that fails leaves the database untouched. These guards are a disabled button, an
    ''' overdue date on the parent budget, a blocked situation, a merged budget and a declined
    ''' confirmation.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            If Funcoes.Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) = True Then
                Exit Sub
            End If

            ' ValidarEdicaoPermissaoSituacao returns False, which aborts here, only after it has
            ' already reloaded the budget through Localizar.
            If Not ValidarEdicaoPermissaoSituacao("ALTERAR") Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."

            Dim MensagemFiscal As String = ""
            Application.DoEvents()

            ' A numeric lbl_ID means the item was already saved and must be removed from the
            ' database. Otherwise the user is only abandoning an unsaved entry, and nothing is
            ' deleted.
            If IsNumeric(lbl_ID.Text) Then

                If IsLancamentoMesclado() Then
                    MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If

                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Procedures.Loading_Inicia(False)

                'ZERAR QUANDO EXCLUIR ITEM.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_ORCAMENTO = " & CLng(ed_Orcamento.Text))
                frm_Orcamentos.txt_VlDesconto.Text = "0,00"

                Procedures.Atualiza_Registro_D4(ed_Orcamento.Text, ed_Item.Text, "ORCAMENTO_ITEM", True, 2)

                ' Code 1 for the branch's state keeps the item row and marks it cancelled through
                ' _faturamentoConfiguracao. Any other code physically deletes the item and its
                ' delivery-control rows.
                If ObterConfiguracaoPafEcfEstado() = 1 Then

                    _faturamentoConfiguracao.CancelarItemOrcamento(CInt(ed_Orcamento.Text), CInt(ed_Item.Text))
                    MensagemFiscal = $"A FILIAL POSSUI CONFIGURAÇÃO DE PAF ECF ATIVA, PRODUTO (S) MARCADO (S) COMO CANCELADO (S)."
                Else

                    Procedures.Deleta_Dados("TBL_ORCAMENTOS_ITENS", "(CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                    ' The delivery-control table is keyed by the item's ID in lbl_ID, not by the
                    ' item number in ed_Item.
                    Procedures.Deleta_Dados("TBL_ORCAMENTOS_ITENS_CONTROLE_ENTREGA", "(CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ") AND (CD_ID_ITEM = " & lbl_ID.Text & ")")

                    ' After the delete, the payment-form value is reset to the sum of the
                    ' remaining items' net totals.
                    Dim valorFormaPagamento As Double = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Double)(String.Format("SELECT SUM(VL_TOTAL_LIQUIDO) AS TotalLiquido FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {0}", CLng(ed_Orcamento.Text)))
                    ' Double.ToString follows the current culture, so with a comma decimal
                    ' separator 1234,5 becomes "1234,5". Replacing the comma gives 1234.5, the
                    ' literal the SQL statement needs.
                    RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TBL_ORCAMENTOS_FORMAS_PAGAMENTO SET VL_VALOR = {0} WHERE CD_LANCAMENTO = {1}", valorFormaPagamento.ToString().Replace(",", "."), CLng(ed_Orcamento.Text)))

                End If
                ' Clearing the entry fields and stepping back Linha_Atual must happen before
                ' Atualiza_Item and the recalculations that follow.
                ZerarValores(False)
                Linha_Atual -= 1
                Atualiza_Item()

                ' The recalculations run after the delete so they only see the remaining items.
                ' They cover FCP, payments, tax rules, the grid, unavailable lots, the subgroup
                ' quantity discount, tax-reform taxes and IRRF.
                Funcoes.RecalcularFcpItensOrcamento(ed_Orcamento.Text, ed_Cliente.Text, False)

                RecalcularPagamentos()
                Funcoes.Verifica_Regra_Impostos(Me, ed_Orcamento.Text, 5L)
                Carrega_Grid_Itens()
                Funcoes.CarregarLotesQuantidadeIndisponivel(ed_Orcamento.Text, "TBL_ORCAMENTOS_ITENS", LotesIndisponiveis)
                ' txt_Produto still holds the removed item's product at this point, because
                ' Novo(2) has not yet run.
                _orcamentoServico.ValidarDescontoQuantidadeSubGrupo(CInt(ed_Orcamento.Text), CInt(txt_Produto.Text))
                _reformaTributariaServico.CalcularImpostos("TBL_ORCAMENTOS_ITENS", ed_Orcamento.Text, ed_Cliente.Text, txt_Produto.Text, ed_Item.Text, Cod_CME, False, False)
                _orcamentoServico.CalcularIrrfItens(CInt(ed_Orcamento.Text))
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both paths reach here: after a real deletion and after cancelling an unsaved entry.
            Carrega_Totais_Itens()
            Novo(2)

            ' MensagemFiscal is filled only on the cancellation path, so a plain deletion shows no
            ' success message.
            If Not String.IsNullOrEmpty(MensagemFiscal) Then
                MsgBox($"EXCLUSÃO REALIZADA COM SUCESSO! {Microsoft.VisualBasic.vbNewLine}{MensagemFiscal}",
                       MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            ' GravarMD5 is called for both the budget header and its items, because the delete
            ' changed rows in each.
            GravarMD5($"CD_ORCAMENTO = {ed_Orcamento.Text}", "TBL_ORCAMENTOS", "")
            GravarMD5($"CD_ORCAMENTO = {ed_Orcamento.Text}", "TBL_ORCAMENTOS_ITENS", "")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup chain: branch entity from the current branch and company codes, then its city, then
    ''' the configuration code for that city's UF. Excluir treats a result of 1 as the
    ''' cancel-instead-of-delete mode.
    ''' </summary>
    Private Function ObterConfiguracaoPafEcfEstado() As Integer

        Dim entidadeFilial As Mivorio.Empresarial.BD.Tabelas.Entidade = _entidadeServico.BuscarEntidadeFilial(CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Empresa))
        Dim Cidade As Mivorio.Empresarial.Entities.Entidades.Cidade = _entidadeRepositorio.ObterCidade(entidadeFilial.CodigoCidade)

        Return _entidadeRepositorio.ObterCodigoConfiguracaoPafEcPorEstado(Cidade.UF)

    End Function

    ''' <summary>
    ''' Sources are checked in order: the material/company CME view, the material record, the
    ''' material's subgroup, then the branch. Each source offers a DUF and an FUF column. DUF is
    ''' chosen when Verifica_UF_Filial_Entidade returns True for the branch and the budget's client,
    ''' FUF otherwise. The first numeric value wins. For example, a null CD_CME_DUF in the view
    ''' falls through to TBL_MATERIAIS.
    ''' </summary>
    Private Function Busca_CME_Natureza() As String
        Dim SQL As String
        Dim CME As String
        Dim CD_MATERIAL As String
        Dim rst, rst_Cme, rst_Cme_SubGrupo, rst_Cme_Filial As Recordset
        Try
            CD_MATERIAL = txt_Produto.Text
            ' A non-numeric product code skips every query and returns an empty string.
            If IsNumeric(CD_MATERIAL) = True Then
                SQL = ""
                CME = ""

                'VERIFICA NATUREZA ESTOQUE SE TEM CADASTRO NO MATERIAL CME_EMPRESA
                rst = New Recordset
                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' CursorLocation 3 is ADO's client-side cursor, which gives a real RecordCount
                    ' for the checks below.
                    .CursorLocation = 3
                End With
                SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & CD_MATERIAL & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, SQL)
                SQL = String.Empty
                If rst.RecordCount > 0 Then
                    If Funcoes.Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(frm_Orcamentos.txt_Cliente.Text)) = True Then
                        If IsNumeric(rst.Fields("CD_CME_DUF").Value) Then
                            CME = rst.Fields("CD_CME_DUF").Value
                        End If
                    Else
                        If IsNumeric(rst.Fields("CD_CME_FUF").Value) Then
                            CME = rst.Fields("CD_CME_FUF").Value
                        End If
                    End If
                End If
                rst.Close()
                rst = Nothing
                ' The same IsNumeric test follows each source, so a non-numeric value such as an
                ' empty field never ends the search.
                If IsNumeric(CME) Then
                    Busca_CME_Natureza = CME
                    Exit Function
                End If

                'VERIFICA NATUREZA ESTOQUE CADASTRO PRODUTO
                rst_Cme = New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque Cadastro Produto."
                Application.DoEvents()
                With rst_Cme
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    ' State 1 is ADO's open state. The recordset was just created, so this close
                    ' only guards against reuse.
                    If .State = 1 Then .Close()
                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & CD_MATERIAL & ""
                End With
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Cme, SQL)
                SQL = String.Empty
                If rst_Cme.RecordCount > 0 Then
                    If Funcoes.Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(frm_Orcamentos.txt_Cliente.Text)) = True Then
                        If IsNumeric(rst_Cme.Fields("CD_CME_DUF").Value) Then
                            CME = rst_Cme.Fields("CD_CME_DUF").Value
                        End If
                    Else
                        If IsNumeric(rst_Cme.Fields("CD_CME_FUF").Value) Then
                            CME = rst_Cme.Fields("CD_CME_FUF").Value
                        End If
                    End If
                End If
                rst_Cme.Close()
                rst_Cme = Nothing
                If IsNumeric(CME) Then
                    Busca_CME_Natureza = CME
                    Exit Function
                End If

                'VERIFICA NATUREZA ESTOQUE CADASTRO SUBGRUPO PRODUTO
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque SubGrupo."
                Application.DoEvents()
                rst_Cme_SubGrupo = New ADODB.Recordset
                With rst_Cme_SubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    If .State = 1 Then .Close()
                    ' The subgroup codes are reached by joining the material to its subgroup on
                    ' CD_SUBGRUPO.
                    SQL = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & CD_MATERIAL & ""
                End With
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Cme_SubGrupo, SQL)
                SQL = String.Empty
                If rst_Cme_SubGrupo.RecordCount > 0 Then
                    If Funcoes.Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(frm_Orcamentos.txt_Cliente.Text)) = True Then
                        If IsNumeric(rst_Cme_SubGrupo.Fields("CD_CME_DUF").Value) Then
                            CME = rst_Cme_SubGrupo.Fields("CD_CME_DUF").Value
                        End If
                    Else
                        If IsNumeric(rst_Cme_SubGrupo.Fields("CD_CME_FUF").Value) Then
                            CME = rst_Cme_SubGrupo.Fields("CD_CME_FUF").Value
                        End If
                    End If
                End If
                rst_Cme_SubGrupo.Close()
                rst_Cme_SubGrupo = Nothing
                If IsNumeric(CME) Then
                    Busca_CME_Natureza = CME
                    Exit Function
                End If

                'VERIFICA NATUREZA ESTOQUE FILIAL
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque Filial."
                Application.DoEvents()
                rst_Cme_Filial = New ADODB.Recordset
                With rst_Cme_Filial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    If .State = 1 Then .Close()
                    ' The branch is the last source, so its codes act as the default when the
                    ' product has none.
                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Variaveis.Codigo_Filial & ""
                End With
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Cme_Filial, SQL)
                SQL = String.Empty
                If rst_Cme_Filial.RecordCount > 0 Then
                    If Funcoes.Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, CInt(frm_Orcamentos.txt_Cliente.Text)) = True Then
                        If IsNumeric(rst_Cme_Filial.Fields("CD_CME_DUF").Value) Then
                            CME = rst_Cme_Filial.Fields("CD_CME_DUF").Value
                        End If
                    Else
                        If IsNumeric(rst_Cme_Filial.Fields("CD_CME_FUF").Value) Then
                            CME = rst_Cme_Filial.Fields("CD_CME_FUF").Value
                        End If
                    End If
                End If
                rst_Cme_Filial.Close()
                rst_Cme_Filial = Nothing
                If IsNumeric(CME) Then
                    Busca_CME_Natureza = CME
                    Exit Function
                End If
            End If
            ' Reached when the product code is not numeric or no source yields a numeric code.
            Busca_CME_Natureza = String.Empty

        Catch ex As Exception
            ' Each recordset is closed here before reporting. With no return value assigned, the
            ' function yields Nothing rather than an empty string on error.
            Fechar_Recordset(rst)
            Fechar_Recordset(rst_Cme)
            Fechar_Recordset(rst_Cme_SubGrupo)
            Fechar_Recordset(rst_Cme_Filial)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    'permissao de edição/exclusão de itens levando em consideração a situação da Casta do Cliente.
    Private Function ValidarEdicaoPermissaoSituacao(acao As String) As Boolean
        ' An empty situation text on the parent budget always allows the action.
        If Not frm_Orcamentos.txt_Status_Situacao.Text = String.Empty Then
            If ValidarEdicaoInclusaoPermissoes(frm_Orcamentos.txt_Status_Situacao.Text, acao) Then
                ' The action is blocked only when ValidarEdicaoInclusaoPermissoes returns True for
                ' the situation and action, and the budget already has an item. In that case the
                ' budget is reloaded through Localizar with Codigo_Pesquisado set to 1.
                If VerificarExisteItemLancado(ed_Orcamento.Text, "CD_ORCAMENTO", "TBL_ORCAMENTOS_ITENS") Then
                    Codigo_Pesquisado = 1
                    Localizar()
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    'permissao para gravar item no orçamento
    Private Function ValidarGravacaoPermissaoSituacao(acao As String) As Boolean
        ' Unlike the edit check, this one does not look at existing items or reload the budget. It
        ' returns the permission result as is.
        Return ValidarEdicaoInclusaoPermissoes(frm_Orcamentos.txt_Status_Situacao.Text, acao)
    End Function


    Private Function PermitirDuplicarProduto() As Boolean
        ' The fallback argument is the string "False", so CBool gives False when that fallback is
        ' what comes back.
        Dim permitirItemDuplicado = retornarValorConsulta(Of String)("SELECT X_PERMITIR_ITEM_DUPLICADO FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", CStr(False), False)
        Return CBool(permitirItemDuplicado)
    End Function

    Private Function IsProdutoIgual() As Boolean
        ' Row index -1 matches no grid row. Outside edit mode, every row is compared.
        Dim linha As Integer = -1
        ' When an item is being edited, its own grid row is skipped, so it does not count as a
        ' duplicate of itself.
        If CBool(X_Alteracao_Item) AndAlso dgv_Detalhamento.CurrentRow IsNot Nothing Then
            linha = dgv_Detalhamento.CurrentRow.Index
        End If
        For Each dgw_linha As DataGridViewRow In dgv_Detalhamento.Rows
            If Not dgw_linha.Index = linha Then
                ' The cell value is compared to the product text box with late-bound equality. The
                ' first matching row returns True at once.
                If dgw_linha.Cells("CD_MATERIAL").Value = txt_Produto.Text Then Return True
            End If
        Next
        Return False
    End Function

End Class
