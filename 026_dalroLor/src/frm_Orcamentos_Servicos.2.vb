' Saves one service line of an orçamento into TBL_ORCAMENTOS_SERVICOS through an ADODB recordset,
' then recomputes everything that depends on it. Gravar validates the form with the shared
' ErrorProvider, inserts or edits the row, and runs the total procedure. It then zeroes VL_FCP_ST
' on a quote with no items, rebuilds tax bases and reform taxes, and relocates the grid on the
' saved item. Last, it recalculates and regenerates payments and writes MD5 records. The recordset
' field and lbl_ID are the shared state: non-numeric lbl_ID text means a new row is added, numeric
' text means the recordset's current row is edited.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Orcamentos_Servicos
    Inherits System.Windows.Forms.Form

#Region "VARIAVES"

    ''' <summary>
    ''' Kept open between saves. When it is closed, Gravar opens it on an empty key query. Its
    ''' current row is the one overwritten when lbl_ID is numeric.
    ''' </summary>
    Private TbOrcamentoServicos As Recordset
    ''' <summary>
    ''' Stored in CD_VENDEDOR_INDICADOR only when numeric; any other value writes DB null.
    ''' </summary>
    Private Cod_Vendedor_Indicador As String

    ''' <summary>
    ''' Late-bound. Gravar reads NumeroItens and ValorFcpSt from what BuscarPorQuery returns, so
    ''' that result must expose both members or the save fails at run time.
    ''' </summary>
    Private Repositorio As Object
    ''' <summary>
    ''' Used only when the minimum-installment exception is caught, to look up the quote whose
    ''' payments must then be removed.
    ''' </summary>
    Private _buscaOrcamentoServico As BuscaOrcamentoServico
    Private _faturamentoConfiguracao As FaturamentoRepositorio

    Private _reformaTributariaServico As ReformaTributariaServico
    ''' <summary>
    ''' Supplies the IBS/CBS CST and classification codes written on the row just before Update.
    ''' </summary>
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    ''' <summary>
    ''' Replaced by a fresh instance on every GerarPagamentoAutomaticamente call.
    ''' </summary>
    Private _lancamentoServico As PagamentoLancamentoServico
#End Region

#Region "CONTROLES"

    Friend WithEvents ed_Fornecedor As TextBox
    Friend WithEvents ed_DtEmissao As TextBox
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents ed_VlTotal As TextBox
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents txt_OBS As TextBox
#End Region

#Region "PROCEDIMENTOS"

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send("{TAB}")  'Forcar a Saida do Campo Atual para Atualizar o DataSource!

            Formata_Campos()

            ' A True result from the situation permission check ends the save before any field is
            ' validated.
            If ValidarGravacaoPermissaoSituacao("GRAVAR") Then
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------
            '01) Valids os Campos da Tela
            '------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Failed checks do not exit here; each one marks its control. All marks are judged
            ' together at Verifica_ErrorProvider, so one pass reports every problem.
            If Not IsNumeric(txt_Servico.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If txt_VlUnitario.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            If txt_NrQuantidade.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            'VERIFICA SE ESTA NO PRAZO DE GRAVAR O REGISTRO. 
            If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) Then Exit Sub

            ' The days-allowed check runs only when the emission date parses; an unparsable date
            ' skips it.
            If IsDate(ed_DtEmissao.Text) Then If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then Exit Sub

            ' Clears any earlier mark on the currency value first, because it is only required
            ' when the parent form's currency field is numeric.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                If txt_VlUnitario_Moeda.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' May mark txt_Servico when the same service code already appears in the grid; that
            ' mark is then caught by the check below.
            Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Servico, "CD_SERVICO", dgv_Detalhamento, False)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            '------------------------------------------------------------------------------------------------------
            '06) Atualiza a Tabela Auxiliar
            '------------------------------------------------------------------------------------------------------
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            '------------------------------------------------------------------------------------------------------
            '07) Atualiza a Tabela Auxiliar
            '------------------------------------------------------------------------------------------------------
            With TbOrcamentoServicos
                Dim SQL As String
                ' State 0 is closed. The CD_ORCAMENTO = 0 query yields an empty set used only for
                ' AddNew. For a new item on an already open recordset, the close and reopen drops
                ' the row loaded before. With a numeric ID on an open recordset, nothing is
                ' reopened.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = 0)"
                    Call .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    Call .Close()
                    SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = 0)"
                    Call .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    Call .AddNew()
                    'GRAVA NOVO ITEM
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                    ' The next item number is computed from the parent form's code, and ToLong
                    ' falls back to 0 for non-numeric text.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & ToLong(frm_Orcamentos.lbl_Cod.Text, 0))
                End If

                'GRAVA DADOS
                .Fields.Item("CD_ORCAMENTO").Value = ed_Orcamento.Text
                .Fields.Item("CD_ITEM").Value = ed_Item.Text
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields.Item("CD_SERVICO").Value = txt_Servico.Text
                .Fields.Item("DS_SERVICO").Value = lbl_Servico.Text
                .Fields.Item("DS_UNIDADE").Value = lbl_Unidade.Text
                ' CDbl raises on empty or non-numeric text. The Catch then cancels the pending
                ' AddNew or edits.
                .Fields.Item("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields.Item("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields.Item("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                .Fields.Item("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields.Item("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                .Fields.Item("AL_ISS").Value = CDbl(txt_AliquotaISS.Text)
                .Fields.Item("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                .Fields.Item("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)

                ' Optional keys follow one rule: numeric text is stored, anything else becomes DB
                ' null.
                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    .Fields.Item("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                Else
                    .Fields.Item("CD_TABELA_PRECO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Departamento.Text) Then
                    .Fields.Item("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields.Item("CD_DEPARTAMENTO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_SubDepartamento.Text) Then
                    .Fields.Item("CD_SUBDEPARTAMENTO").Value = txt_SubDepartamento.Text
                Else
                    .Fields.Item("CD_SUBDEPARTAMENTO").Value = System.DBNull.Value
                End If

                If IsNumeric(Cod_Vendedor_Indicador) Then
                    .Fields.Item("CD_VENDEDOR_INDICADOR").Value = Cod_Vendedor_Indicador
                Else
                    .Fields.Item("CD_VENDEDOR_INDICADOR").Value = System.DBNull.Value
                End If

                ' Unlike the other optional keys, this has no null branch, so an edited row keeps
                ' its stored value when the text isn't numeric.
                If IsNumeric(Cod_Usuario_Autorizou_Desconto) Then
                    .Fields.Item("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Cod_Usuario_Autorizou_Desconto
                End If

                '['ABA OBS ITENS
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields.Item("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields.Item("DS_OBS").Value = System.DBNull.Value
                End If

                '### SERVIÇOS TÊM ESSES CAMPOS
                .Fields.Item("NR_ALTURA_ITEM").Value = CDbl(lbl_NrAltura.Text)
                .Fields.Item("NR_LARGURA_ITEM").Value = CDbl(lbl_NrLargura.Text)
                .Fields.Item("VL_M2").Value = CDbl(lbl_NrMetro_Quadrado.Text)
                .Fields.Item("VL_M2_CALCULADO").Value = CDbl(lbl_NrMetro_Quadrado_Calculado.Text)
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_obra.Text) Then
                    .Fields.Item("CD_OBRA").Value = txt_obra.Text
                Else
                    .Fields.Item("CD_OBRA").Value = System.DBNull.Value
                End If

                ' The classification columns are written only when a classification is found;
                ' otherwise they keep their earlier or default values.
                If Not String.IsNullOrWhiteSpace(txt_Servico.Text) Then
                    Dim naturezaOperacao = _classificacaoTributariaServico.BuscarNaturezaServico(ed_Fornecedor.Text, Codigo_Filial, txt_Servico.Text)
                    Dim classificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(naturezaOperacao)
                    If classificacaoTributaria IsNot Nothing Then
                        TbOrcamentoServicos.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                        TbOrcamentoServicos.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                    End If
                End If

                ' Commits the row. A new row gets its CD_ID here, which is read after the totals
                ' are rebuilt.
                Call .Update()
            End With


            CnBanco.Execute("SP_TOTAL_ORCAMENTOS " & ToLong(ed_Orcamento.Text, 0))

            Dim sqlConsulta As New StringBuilder()

            ' The LEFT JOIN keeps a quote with no items as one row with count 0. Example: quote 15
            ' with no TBL_ORCAMENTOS_ITENS rows and VL_FCP_ST 3.50 returns (0, 3.50), so the
            ' UPDATE below sets VL_FCP_ST to 0.
            sqlConsulta.AppendLine("SELECT COUNT(TBL_ORCAMENTOS_ITENS.CD_ID) AS NumeroItens, ISNULL(TBL_ORCAMENTOS.VL_FCP_ST, 0) AS ValorFcpSt")
            sqlConsulta.AppendLine("FROM TBL_ORCAMENTOS")
            sqlConsulta.AppendLine("LEFT JOIN TBL_ORCAMENTOS_ITENS")
            sqlConsulta.AppendLine(vbTab & "ON TBL_ORCAMENTOS_ITENS.CD_ORCAMENTO = TBL_ORCAMENTOS.CD_ORCAMENTO")
            sqlConsulta.AppendLine($"WHERE TBL_ORCAMENTOS.CD_ORCAMENTO = {ToLong(ed_Orcamento.Text, 0)} GROUP BY TBL_ORCAMENTOS.VL_FCP_ST")

            Dim x As Object = Repositorio.BuscarPorQuery(sqlConsulta.ToString())

            If x.NumeroItens = 0 AndAlso x.ValorFcpSt > 0 Then
                CnBanco.Execute($"UPDATE TBL_ORCAMENTOS SET VL_FCP_ST = 0 WHERE CD_ORCAMENTO = {ToLong(ed_Orcamento.Text, 0)}")
            End If

            ' Tax bases are regenerated for the whole quote, not just this item.
            Dim lancamentoImpostoServico As New LancamentoImpostoServico(TipoLancamentoImpostoServico.Orcamento)

            lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(CInt(ToLong(ed_Orcamento.Text, 0)))

            ' Reform taxes are calculated only for the item just saved, using the nature found for
            ' its supplier, branch and service.
            Dim naturezaOperacaoServico = _reformaTributariaServico.BuscarNatureza(ed_Fornecedor.Text, Codigo_Filial, txt_Servico.Text)
            _reformaTributariaServico.CalcularImpostos("TBL_ORCAMENTOS_SERVICOS", ed_Orcamento.Text, ed_Fornecedor.Text, txt_Servico.Text, ed_Item.Text, naturezaOperacaoServico, False, False)
            GerarParcelasAutomaticamente()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            Dim Modo_Alteracao As Boolean = False
            ' Both branches set Codigo_Pesquisado to the item number before Localizar so the grid
            ' lands on this item. Modo_Alteracao tells the D4 record whether it was an insert or
            ' an edit.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbOrcamentoServicos.Fields("CD_ID").Value
                Codigo_Pesquisado = CLng(ed_Item.Text)

                Call Localizar()
            Else
                Modo_Alteracao = True

                Codigo_Pesquisado = CLng(ed_Item.Text)

                Call Localizar()
            End If

            Carrega_Totais_Itens()

            ' When the new-item flag is set, the configured "new" key is sent to start another
            ' item right away.
            If X_Novo_Registro_Item Then Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")


            ' Existing payments are recalculated before automatic payment and installment
            ' generation, so generation works from the updated totals.
            RecalcularPagamentos()
            GerarPagamentoAutomaticamente()

            ' Checksums are written for both tables only after every change above is done.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", ToLong(ed_Orcamento.Text, 0)), "TBL_ORCAMENTOS", "")
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", ToLong(ed_Orcamento.Text, 0)), "TBL_ORCAMENTOS_SERVICOS", "")

            ' The last argument is 1 for an edit and 0 for an insert.
            Atualiza_Registro_D4(ed_Orcamento.Text, ed_Item.Text, "ORCAMENTO_SERVICO", Modo_Alteracao, If(Modo_Alteracao, 1, 0))
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is open. CancelUpdate runs only while positioned on a row, discarding a
            ' pending AddNew or field edits that Update has not committed.
            If TbOrcamentoServicos.State = 1 AndAlso Not TbOrcamentoServicos.BOF AndAlso Not TbOrcamentoServicos.EOF Then TbOrcamentoServicos.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Generates the receivable payment for the quote, then its installments. If an installment
    ''' falls below the allowed minimum, the quote's payments are removed so no partial set remains.
    ''' Every error is reported here and not rethrown, so Gravar goes on to its MD5 and D4 steps.
    ''' </summary>
    Private Sub GerarPagamentoAutomaticamente()
        Try
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Orcamento, TipoPagamento.Receber, ed_Orcamento.Text)
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            Dim orcamento = _buscaOrcamentoServico.ObterOrcamento(ed_Orcamento.Text)
            If orcamento IsNot Nothing Then
                _faturamentoConfiguracao.RemoverPagamentos(OrigemPagamento.Orcamento, orcamento.Codigo)
            End If
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has no handler of its own; any exception goes to Gravar's Catch, which reports it and skips
    ''' the remaining steps.
    ''' </summary>
    Private Sub RecalcularPagamentos()
        Dim lancamentoServico As New PagamentoLancamentoServico(OrigemPagamento.Orcamento, TipoPagamento.Receber, ed_Orcamento.Text)
        lancamentoServico.RecalcularPagamentos()
    End Sub

    ''' <summary>
    ''' True when the parent form's status field equals 2.
    ''' </summary>
    Private Function IsLancamentoFinalizadoFaturado() As Boolean
        Return (frm_Orcamentos.ed_Status.Text = 2)
    End Function

    Private Function IsLancamentoMesclado() As Boolean
        ' Reads the merge flag of the current quote, with non-numeric quote text queried as code
        ' 0.
        Return retornarValorConsulta(Of Boolean)($"SELECT X_DAV_MESCLADA FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = {ToLong(ed_Orcamento.Text, 0)}", False, False)
    End Function

    ''' <summary>
    ''' The result is inverted: False means allowed. It returns False, after relocating on item 1,
    ''' only when the situation permits the action and the quote already has service rows; otherwise
    ''' it returns True.
    ''' </summary>
    Private Function ValidarEdicaoPermissaoSituacao(acao As String) As Boolean
        If ValidarEdicaoInclusaoPermissoes(frm_Orcamentos.txt_Status_Situacao.Text, acao) AndAlso VerificarExisteItemLancado(ed_Orcamento.Text, "CD_ORCAMENTO", "TBL_ORCAMENTOS_SERVICOS") Then
            Codigo_Pesquisado = 1
            Localizar()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The raw permission result; Gravar stops the save when this returns True.
    ''' </summary>
    Private Function ValidarGravacaoPermissaoSituacao(acao As String) As Boolean
        Return ValidarEdicaoInclusaoPermissoes(frm_Orcamentos.txt_Status_Situacao.Text, acao)
    End Function
#End Region

End Class
