' Turns the budget loaded on this form into a sales invoice launch. Gera_Nota_Venda first runs its
' checks: the client, the items' lots, any existing invoice, the budget's status and the wallet
' minimum. It then copies the budget's products and services into a temporary table keyed by the
' current user and inserts the invoice header. It walks the temporary rows to write invoice items
' and services with tax data from the tax grid, then marks the budget and its linked service
' orders, totals the launch and opens the invoice screen. ExecutarComTextos runs the statements
' whose text values go in as ADO parameters. The order is fixed: temporary rows, header identity,
' item rows, then totals.
Imports System.Data.SqlClient
Imports System.Reflection
Imports nMivorio.Tools
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.UI.Eventos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Negocios.Mivorio
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Extensoes
Imports Mivorio.Empresarial.BD.Enumeracoes
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Private Sub Gera_Nota_Venda() Handles btn_Nota.Click
        ' Recordsets opened here point at ConexaoBd.CnBanco with a client-side cursor, which is
        ' what lets RecordCount be read before the rows are walked.
        Dim rsNotas As ADODB.Recordset, Connection_Nota As ADODB.Recordset, oRs As ADODB.Recordset, connItem As ADODB.Recordset, rsB_Matl As ADODB.Recordset
        Dim sSql As String = "", CD_CME As String = "", DS_CME As String = "", CD_Tipo_Orc_Nt_Sp_Rmss As String = "", Nt_Vd_Tp_Reg_Nomal As Boolean = False, Ds_Estado As String = "", Ds_Cme_Item As String = "", Cd_Natureza_Item As String = ""
        ' faturarProdutos and faturarServicos decide which halves of the budget are copied into
        ' the temporary table; both depend on whether the budget came from a PDV coupon.
        Dim Ds_FormaFaturamentoNfce As FormaFaturamentoNfce, cupomFiscal As Integer, faturarProdutos As Boolean, faturarServicos As Boolean, ObsImportante As String, ObsImportante_Nota_Fiscal As String
        Dim Mensagem_Final As String, strCupomFiscalPDV As String, cp_lancamento_nota As String, QtdOrcamentoFaturado As String = "", Codigo_Lancamento As String = ""
        Dim ObsInfoNF As String = "", ExigeOrdemCompra As String
        Dim CustoMedioItem As Decimal

        ' Filled after totals are computed and only used to count the written items, which chooses
        ' the screen opened at the end.
        Dim dadosItens As IEnumerable(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscalItens)

        Dim quantidadeItens As Integer, quantidadeServicos As Integer

        Try
            ' Nothing to invoice when no saved budget code is shown.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If ed_VlTotal.Text <= 0 Then Exit Sub

            ' These two checks only mark the field with an error icon and do not leave; the
            ' Verifica_ErrorProvider check further down stops the run if any marker is still set.
            If Not IsNumeric(txt_Vendedor.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Pedido o Código do Vendedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Cliente.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Pedido o Código do Cliente é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' A merged budget is rejected before any other database lookup.
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Gerar Nota Fiscal.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' The entity's block flag is only read when the client code is numeric, since the code
            ' is concatenated straight into the query.
            If IsNumeric(txt_Cliente.Text) AndAlso Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", txt_Cliente.Text)) Then
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Loading_Fim is called before leaving here because this path can be reached while a
            ' loading indicator is shown.
            If controlarLiberacaoDesconto = True Then
                If Not Funcoes.Verifica_Permissao_Desconto_Vendedor(txt_Codigo.Text, txt_FrPagto.Text, txt_Vendedor.Text, "Orçamento") Then
                    MsgBox("Desconto não autorizado para este Orçamento!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim()
                    Exit Sub
                End If
            End If

            Ds_Estado = ""
            ObsInfoNF = ""

            '=== Verificando Exigência de Ordem de Compra.

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()

                ' The stored flag comes back as a string and is compared to True through implicit
                ' conversion. Either branch leaves the field in a known state: the marker is set
                ' when a purchase order is required but blank, and cleared otherwise, so a marker
                ' left from an earlier attempt cannot block this run.
                ExigeOrdemCompra = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text)

                If ExigeOrdemCompra = True Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Numero de Ordem de Compra do Cliente deve ser informado conforme configuração do cadastro.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra)
                    End If
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra)
                End If

            End If

            ' Lot check: every budget item whose material has lot control enabled must carry a lot
            ' code, otherwise the run stops at the first such item.
            connItem = New ADODB.Recordset
            With connItem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            sSql = "SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, connItem, sSql)
            sSql = ""

            Dim strCD_LOTE As String = ""
            If connItem.RecordCount > 0 Then
                Do While connItem.EOF = False

                    ' A NULL lot is treated the same as an empty one, so the comparison below only
                    ' has to test for "".
                    If connItem.Fields("CD_LOTE").Value IsNot DBNull.Value Then
                        strCD_LOTE = connItem.Fields("CD_LOTE").Value
                    Else
                        strCD_LOTE = ""
                    End If

                    rsB_Matl = New ADODB.Recordset
                    With rsB_Matl
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' One material lookup per budget item; the recordset is replaced on each pass
                    ' and released before moving on.
                    sSql = $"SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {connItem.Fields("CD_MATERIAL").Value}"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsB_Matl, sSql)

                    ' Example: material 15 with X_CONTROLE_ESTOQUE_LOTE = True and CD_LOTE NULL
                    ' shows the warning for item 15 and ends the method without writing anything.
                    If rsB_Matl.Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True And strCD_LOTE = "" Then
                        MessageBox.Show("O item " & rsB_Matl.Fields("CD_MATERIAL").Value & " - '" & rsB_Matl.Fields("DS_MATERIAL").Value & "'" + vbNewLine + "está configurado para controle de lote, porém está sem Lote informado.",
                                           "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    rsB_Matl = Nothing

                    connItem.MoveNext()
                Loop
            End If

            connItem = Nothing

            ' Collects every error marker set above (seller, client, purchase order) into one
            ' refusal, and moves focus to the first marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            CD_CME = String.Empty
            DS_CME = String.Empty

            ' A budget type may define a simple-remittance nature; when CD_CME ends up numeric it
            ' later overrides the nature and zeroes the tax rates of every invoice row.
            If IsNumeric(txt_Tipo_Orcamento.Text) Then
                CD_CME = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NATUREZA_SIMPLES_REMESSA", "SEL_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento.Text)
                DS_CME = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NATUREZA_SIMPLES_REMESSA", "SEL_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento.Text)
            End If

            Nt_Vd_Tp_Reg_Nomal = False
            Ds_Estado = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text)
            Ds_Estado = frm_Principal.st_UF.Text
            Cd_Natureza_Item = ""
            Ds_Cme_Item = ""
            ObsImportante = ""
            ObsImportante_Nota_Fiscal = ""

            ' When a PDV coupon exists, the NFC-e billing form decides which half is still
            ' invoiced here. Example: coupon 120 with form Servicos gives faturarProdutos True and
            ' faturarServicos False. With no coupon (0) both are True.
            Ds_FormaFaturamentoNfce = ObterFormaFaturamentoNfce()
            cupomFiscal = ObterNumeroCupomFiscalOrcamentoImportadoPdv()
            faturarProdutos = cupomFiscal = 0 OrElse Ds_FormaFaturamentoNfce = FormaFaturamentoNfce.Servicos
            faturarServicos = cupomFiscal = 0 OrElse Ds_FormaFaturamentoNfce = FormaFaturamentoNfce.Produtos

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Vinculado."
            Application.DoEvents()

            ' A coupon with billing form 0 is refused outright, so a budget is not invoiced twice
            ' through coupon and invoice.
            If cupomFiscal > 0 AndAlso Ds_FormaFaturamentoNfce = 0 Then
                MsgBox($"JÁ EXISTE UM CUPOM VINCULADO PARA O ORÇAMENTO ATUAL!{vbNewLine}Cupom Nr.: {cupomFiscal}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'CUPOM VINCULADO
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()

            'Verifica a Existencia das Chaves
            If Funcoes.Busca_Count("TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text) <= 0 Then
                MsgBox("Cliente Atual não está Cadastrado no Sistema!" + vbNewLine + "Verifique o Cadastro de Cliente [Menu / Faturamento / Cadastros / Clientes].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            '=== VERIFICANDO SE JÁ FOI GERADA NF PARA O ORÇAMENTO ATUAL
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()

            ' Any launch already tied to this budget in TBL_NOTAS_FATURAMENTO is read here and
            ' tested after the status check; a numeric result means the budget is already
            ' invoiced.
            cp_lancamento_nota = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & lbl_Cod.Text)

            'VERIFICA SE A SITUAÇÃO ATUAL PERMITE GERAR NOTA FISCAL.
            If IsNumeric(txt_Status_Situacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
                Application.DoEvents()

                Dim X_PERMITIR_GERAR_NF As String

                X_PERMITIR_GERAR_NF = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_NF", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text)
                ' A blank permission value is turned into False before CBool, so a status with no
                ' setting refuses the invoice instead of raising a conversion error.
                If Trim(X_PERMITIR_GERAR_NF) = "" Then X_PERMITIR_GERAR_NF = False
                If Not CBool(X_PERMITIR_GERAR_NF) Then
                    MsgBox("Situação Atual do Orçamento não Permite Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If IsNumeric(cp_lancamento_nota) Then
                MsgBox("Orçamento já Faturado no Lançamento de Venda Nr: " & cp_lancamento_nota, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' For an expired budget, when the expired-update flag is on, unit prices are refreshed
            ' from the product register. This happens before confirmation and before the items are
            ' copied into the temporary table.
            If Funcoes.Get_Lancamento_Vencido(txt_DtVencimento.Text, Me, True, X_Atualizar_Orcamento_Vencido) = True AndAlso X_Atualizar_Orcamento_Vencido Then Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(False, False)

            ' The default button is No, so pressing Enter cancels; nothing has been written to the
            ' database yet at this point.
            If MsgBox("Confirma Gerar Nota Fiscal do Orçamento Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            '== Verificar se o Orçamento Atual é Menor que Carteira
            If cupomFiscal = 0 OrElse Ds_FormaFaturamentoNfce = FormaFaturamentoNfce.Servicos Then
                Dim MinimoCarteira As String

                If Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario) = False Then
                    MinimoCarteira = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_ORCAMENTOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & txt_Carteira.Text)

                    'Se o Orçamento for Menor que o Miním da Carteira Ja Carregará a Tela de Liberação de Crédito
                    If MinimoCarteira > 0 AndAlso CDbl(ed_VlProdutos.Text) < CDbl(MinimoCarteira) Then
                        If MsgBox("Valor Total do Orçamento é Inferior ao Mínimo Configurado para a Carteira Atual." +
                                   vbNewLine + "Verifique o Total do Orçamento!" + vbNewLine + "Deseja Efetuar Liberação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then

                            ' frm_Chamou tells the authorization form which caller it serves; its
                            ' outcome is read back from X_Autorizou_Credito once the call returns.
                            frm_Chamou = Me.Name & "_Minimo_Carteira"
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                            If X_Autorizou_Credito = False Then Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

            '== DEFINE SE VAI PARA A ROTINA PADRÃO OU SE A FORMA DE FATURAMENTO ESTÁ Como SERVIÇO.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Faturamento."
            Application.DoEvents()

            Dim Nr_Forma_Faturamento As Long

            ' Nr_Forma_Faturamento drives two paths. With 0, services are written into this same
            ' launch's services table in the loop below. With 1, the loop skips them and
            ' Gera_Nota_Venda_Servicos produces them after the loop.
            Nr_Forma_Faturamento = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_FORMA_FATURAMENTO_ORCAMENTO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The temporary table is shared by all users and keyed by CD_USUARIO. Clearing this
            ' user's rows first keeps rows from an earlier or aborted run from being imported
            ' again.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            If faturarProdutos Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                Application.DoEvents()
                '== BUSCANDO DADOS
                quantidadeItens = Funcoes.Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Cod.Text)

                '== GRAVANDO DADOS NA TABELA TEMPORÁRIA
                If quantidadeItens > 0 Then
                    ' Products are copied with CD_LANCAMENTO and CD_IMPORTACAO both holding the
                    ' budget code. The source column VL_IRRF lands in VL_IRRF_RETIDO. All rows
                    ' read later by user come from this budget.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, " +
                                               "      CD_ITEM, CD_LOTE, CD_VENDEDOR, CD_MATERIAL,     CD_USUARIO,         CD_CME, DS_CME, " +
                                               "CD_TABELA_PRECO, VL_DESCONTO, PR_DESCONTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, " +
                                               "CD_IMPORTACAO, AL_ICMS, AL_IPI, DS_OBS, CD_ALMOXARIFADO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, " +
                                               "PR_COMISSAO, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, " +
                                               "NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_LARGURA_ITEM, NR_CORTE, " +
                                               "NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, " +
                                               "AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, " +
                                               "VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, VL_IRRF_RETIDO " +
                                               ")SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_LOTE, CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", CD_CME, DS_CME, " +
                                               "CD_TABELA_PRECO, VL_DESCONTO, PR_DESCONTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, " +
                                               "CD_ORCAMENTO,  AL_ICMS, AL_IPI, DS_OBS, CD_ALMOXARIFADO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, " +
                                               "PR_COMISSAO, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, " +
                                               "NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_LARGURA_ITEM, NR_CORTE, " +
                                               "NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, " +
                                               "AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, " +
                                               "VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, VL_IRRF " +
                                               "FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

                    '== ^PARA FORÇAR A ENTRADA NA ROTINA.
                    Nt_Vd_Tp_Reg_Nomal = True
                End If
            End If

            ' Services reach the same temporary table with X_SERVICO = 1. CD_SERVICO goes into
            ' CD_MATERIAL and DS_SERVICO into DS_MATERIAL, so the loop below reads one set of
            ' columns for both kinds.
            If faturarServicos Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                Application.DoEvents()

                '== BUSCANDO DADOS
                quantidadeServicos = Funcoes.Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & lbl_Cod.Text)

                '== GRAVANDO DADOS NA TABELA TEMPORÁRIA
                If quantidadeServicos > 0 Then
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, " +
                                               "      CD_IMPORTACAO, CD_ITEM, CD_VENDEDOR, CD_MATERIAL,    CD_USUARIO,          CD_CME, DS_CME, " +
                                               "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, AL_ISS, DS_OBS, X_SERVICO, " +
                                               "VL_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_TABELA_PRECO, " +
                                               "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, " +
                                               "AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, " +
                                               "VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS" +
                                               ")SELECT                                " & lbl_Cod.Text & ",      CD_ORCAMENTO, CD_ITEM, CD_VENDEDOR,  CD_SERVICO, " & Codigo_Usuario & ", CD_CME, DS_CME, " +
                                               "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_SERVICO,  DS_UNIDADE, AL_ISS, DS_OBS, 1        , " +
                                               "VL_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, CD_TABELA_PRECO, " +
                                               "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, " +
                                               "AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, " +
                                               "VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS " +
                                               "FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                End If
            End If

            Atualizar_Numero_FCI(Me)

            '==BUSCANDO VALOR SERIE
            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()

            ' Example: when product rows were copied, Nt_Vd_Tp_Reg_Nomal is True and the product
            ' series CD_SERIE_PADRAO_NF is used. When only services were copied,
            ' CD_SERIE_PADRAO_NFS is used.
            Dim sdsCampo = If(Nt_Vd_Tp_Reg_Nomal, "CD_SERIE_PADRAO_NF", "CD_SERIE_PADRAO_NFS")
            Dim strVal = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, sdsCampo, "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)

            ' The run ends here, before the header exists, when the configured series is missing
            ' or not numeric.
            If Not IsNumeric(strVal) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" + vbNewLine + "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Orçamento." & vbNewLine & "[Menu / Faturamento / Orçamentos - Dav / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Loading_Fim()
                Exit Sub
            End If

            '== VERIFICA SE EXISTE MSG IMPORTANTE PARA AS NOTAS
            Call Procedures.Verifica_Importa_Obs_Item(Me)
            Call Ajusta_NrItens()
            AtualizarStatusOrcamentoFinalizacao()

            '== Busca os dados do cabeçalho da nota
            frm_Principal.st_Status.Text = "Aguarde... Gerando dados do cabeçalho da Nota Fiscal."
            Application.DoEvents()


            Dim descontoItem As Decimal, cd_lancamento_nota As String = "", Cd_Importacao_Anterior_NF As String = "", Codigo_Natureza_Anterior As String = ""
            '== monta a sql p/ gravar no cabeçalho da nota
            ConexaoBd.CnBanco.Execute(GerarScriptSqlInserirDadosCabecalhoNotasFaturamento(strVal))

            cd_lancamento_nota = Busca_Identity("TBL_NOTAS_FATURAMENTO")
            GravarMD5($"CD_LANCAMENTO = {cd_lancamento_nota}", "TBL_NOTAS_FATURAMENTO")
            '== PREENCHE DADOS DE GRADE TRIBUTÁRIA COM BASE NOS MATERIAIS
            '== INICIANDO IMPORTAÇÃO PARA TABELA DE ITENS DA NOTA

            'CRIANDO NÚMERO DE ITENS DA NOTA PARA AS ITENS DE PRODUTOS E SERVIÇOS
            If IsNumeric(cd_lancamento_nota) Then
                ' The financial discount is applied right after the header exists and before any
                ' item is written.
                Call Procedures.Atualiza_Desconto_Financeiro(Me, X_Deduzir_Desconto_Financeiro, txt_Cliente.Text, cd_lancamento_nota)
                rsNotas = New ADODB.RecordsetClass
                Dim rsNotaImp As New ADODB.RecordsetClass
                With rsNotaImp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                With rsNotas
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Ordering by CD_IMPORTACAO keeps rows of the same budget together, which the
                ' change test on CD_IMPORTACAO further down relies on to run the per-budget
                ' updates once.
                sSql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, CD_CME, X_SERVICO, ISNULL(DS_OBS, '') AS DS_OBS, AL_FCP, AL_FCP_ST FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsNotas, sSql)
                sSql = ""

                If rsNotas.RecordCount > 0 Then
                    ' NrItem advances on every temporary row, products and services alike, and
                    ' numbers the product items. NrItems advances only when a service is written.
                    ' Example: product, service, product gives product items 1 and 3 and service
                    ' item 1.
                    Dim NrItem As Integer = 1 '== Para NrItem da tela de NF.
                    Dim NrItems As Integer = 1 '== Para Itens da NFS-e.

                    rsNotas.MoveFirst()

                    Do While rsNotas.EOF = False
                        '== PARA NÃO CONSULTAR A NATUREZA SE FOR SERVIÇO E A FORMA DE FATURAMENTO NÃO FOR A PADRÃO. =====================================================
                        Dim ehServico = CType(rsNotas.Fields("X_SERVICO").Value, Boolean)

                        ' Products always look up a nature; services only do so when they are
                        ' written into this launch (form 0). Under form 1 the values from the
                        ' previous row are kept.
                        If Not ehServico Or (ehServico AndAlso Nr_Forma_Faturamento = 0) Then
                            Cd_Natureza_Item = Me.ObterCodigoNatureza(CInt(txt_Cliente.Text), CInt(Codigo_Filial), CInt(Codigo_Empresa), CInt(rsNotas.Fields("CD_MATERIAL").Value))

                            ' With no nature the partly written invoice is undone: items, services
                            ' and header of this launch are deleted before leaving. The delete
                            ' uses the launch code as a parameter.
                            If Cd_Natureza_Item.ToInt() = 0 Then
                                MsgBox("Natureza do Estoque do Produto: " & rsNotas.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" + vbNewLine + "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                rsNotas.Close()
                                rsNotas = Nothing
                                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ?", CLng(cd_lancamento_nota))
                                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = ?", CLng(cd_lancamento_nota))
                                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CLng(cd_lancamento_nota))
                                Exit Sub
                            End If

                            Ds_Cme_Item = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", $"CD_CME = {Cd_Natureza_Item}")
                        End If

                        If IsNumeric(rsNotas.Fields("CD_IMPORTACAO").Value) Then
                            ' The ICMS rate is taken back from this user's temporary row for the
                            ' same budget and item. A row without a numeric import code uses
                            ' "0,00", written with a comma to match the locale conversions used
                            ' elsewhere.
                            Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rsNotas.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rsNotas.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                        Else
                            Aliquota_ICMS = "0,00"
                        End If

                        ' These rate fields are not locals, so they keep their values between
                        ' passes. Resetting them per row stops one row's rates from being written
                        ' for the next.
                        Aliquota_ISS = "0,00"
                        Aliquota_INSS = "0,00"
                        Aliquota_IRRF = "0,00"
                        Aliquota_CSLL = "0,00"
                        Al_PIS = 0
                        Al_COFINS = 0

                        ' The tax grid is looked up for both products and services. A Nothing
                        ' result is handled with null-conditional access further down.
                        Dim dadosGrade = New BuscaGradeTributariaServico(_contexto, OrigemPagamento.Orcamento, CInt(txt_Codigo.Text), Nothing).Buscar(CInt(rsNotas.Fields("CD_MATERIAL").Value))

                        If Not rsNotas.Fields("X_SERVICO").Value Then
                            'Se for produto pode customizar conforme os dados da gradei tributária.
                            CustoMedioItem = _materialRepositorio.BuscarCustoMedioMaterial(CInt(rsNotas.Fields("CD_MATERIAL").Value), CInt(Codigo_Empresa), CInt(Codigo_Filial))

                            If Not IsNothing(dadosGrade) Then
                                ' A grid nature code above zero replaces the nature found by
                                ' ObterCodigoNatureza, together with its description.
                                If dadosGrade.CodigoCmeSaida > 0 Then
                                    Cd_Natureza_Item = CStr(dadosGrade.CodigoCmeSaida.Value)
                                    Ds_Cme_Item = dadosGrade.DescricaoCmeSaida
                                End If
                                'Verifica as alíquotas
                                If dadosGrade.PercentualReducaoIcms > 0D Then
                                    Pr_Reducao_ICMS = dadosGrade.PercentualReducaoIcms
                                Else
                                    Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, rsNotas.Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)
                                End If

                                Aliquota_Margem_ST = dadosGrade.MargemSituacaoTributaria
                                Aliquota_ICMS = dadosGrade.AliquotaIcms
                                Aliquota_ICMS_ST = dadosGrade.AliquotaIcmsSubstituto
                                ' PIS and COFINS keep the zero set above unless the grid gives a
                                ' positive rate.
                                If dadosGrade.AliquotaPis > 0 Then
                                    Al_PIS = dadosGrade.AliquotaPis
                                End If
                                If dadosGrade.AliquotaCofins > 0 Then
                                    Al_COFINS = dadosGrade.AliquotaCofins
                                End If

                                'Se a grade trouxer, adiciona a Obs.Importante
                                If Trim(dadosGrade.Observacoes) <> "" Then
                                    ' Observations are gathered across items and de-duplicated by
                                    ' substring search. Example: "A", then "B", then "A" again
                                    ' gives "A, B". They are written to the header once, after the
                                    ' loop.
                                    If ObsImportante.ToString.IndexOf(dadosGrade.Observacoes) < 0 Then
                                        If Trim(ObsImportante) = "" Then
                                            ObsImportante = dadosGrade.Observacoes
                                        Else
                                            ObsImportante += ", " + dadosGrade.Observacoes
                                        End If
                                    End If
                                End If

                            Else
                                Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, rsNotas.Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)
                            End If
                        End If

                        ' The simple-remittance nature is applied last, so it overrides both
                        ' ObterCodigoNatureza and the tax grid, and it zeroes every rate for the
                        ' row.
                        If IsNumeric(CD_CME) Then
                            '== NATUREZA DE SIMPLES REMESSA DO TIPO DE ORÇAMENTO
                            Cd_Natureza_Item = CD_CME
                            Ds_Cme_Item = DS_CME

                            Aliquota_ICMS = "0,00"
                            Aliquota_ISS = "0,00"
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                            Pr_Reducao_ICMS = "0,00"
                            Aliquota_Margem_ST = "0,00"
                            Aliquota_ICMS_ST = "0,00"
                            Al_PIS = "0,00"
                            Al_COFINS = "0,00"
                        End If

                        If rsNotas.Fields("X_SERVICO").Value = False Then
                            '== GRAVANDO ITENS
                            ConexaoBd.CnBanco.Execute(GerarScriptSqlInserirDadosNotasFaturamentoItens(cd_lancamento_nota, NrItem, Cd_Natureza_Item, Ds_Cme_Item, If(dadosGrade?.PercentualReducaoIcmsSt, 0D), CustoMedioItem))

                            GravarMD5($"CD_LANCAMENTO = {cd_lancamento_nota} And CD_ITEM = {NrItem}", "TBL_NOTAS_FATURAMENTO_ITENS")
                            '=== REGRA DE IMPOSTOS.
                            Call Funcoes.Regra_Calculo_Impostos(Me, cd_lancamento_nota, NrItem)
                            '=== FIM DA REGRA DE IMPOSTOS.

                            If X_Regra_OBS_Gerar_NF = True Then
                                ' The rule text is added to the item's additional info unless the
                                ' item's own observation already contains it. The CASE handles a
                                ' NULL column, and the same text is passed twice because the
                                ' statement has two placeholders.
                                ObsInfoNF = Funcoes.Get_Regra_OBS_NF_Item(cd_lancamento_nota, NrItem, "", 1)
                                If Trim(ObsInfoNF) <> "" Then
                                    If rsNotas.Fields("DS_OBS").Value.ToString.IndexOf(ObsInfoNF) < 0 Then
                                        ExecutarComTextos("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = CASE WHEN DS_INFO_ADICIONAL_NFE Is NULL THEN ? ELSE DS_INFO_ADICIONAL_NFE + ' ' + ? END WHERE CD_LANCAMENTO = " & cd_lancamento_nota & " AND CD_ITEM = " & NrItem, ObsInfoNF, ObsInfoNF)
                                        Call Procedures.GravarMD5($"CD_LANCAMENTO = {cd_lancamento_nota} AND CD_ITEM = {NrItem}", "TBL_NOTAS_FATURAMENTO_ITENS")
                                    End If
                                End If
                            End If
                            Call Procedures.Lei_Transparencia_Itens(Me, "", cd_lancamento_nota, CStr(NrItem))
                        Else
                            If Nr_Forma_Faturamento = 0 Then
                                '== GRAVANDO SERVIÇOS
                                Call Get_Aliquota_Impostos(Cd_Natureza_Item, rsNotas.Fields("CD_MATERIAL").Value)

                                ' The service row is copied from this user's temporary row with
                                ' the same CD_ITEM, using VL_TOTAL as both total and ISS base. A
                                ' seller code that is not positive falls back to the form's
                                ' seller. Each rate passes through CDbl and has its comma swapped
                                ' for a dot so SQL reads it as a decimal, for example 1,5 becomes
                                ' 1.5. The CME description goes in as a parameter.
                                ExecutarComTextos("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO, " +
                                                               "         CD_ITEM,             CD_VENDEDOR,                                                                      CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      " +
                                                               "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    " +
                                                               "DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, VL_DESCONTO_ITEM, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, " +
                                                               "AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, " +
                                                               "VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)" +
                                                               "SELECT                                      " & cd_lancamento_nota & ", " & NrItems & ", " +
                                                               "CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR ELSE " & txt_Vendedor.Text & " END, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Natureza_Item _
                                                               & ", ?, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL, " +
                                                               "   AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " +
                                                               "DS_MATERIAL, DS_UNIDADE, DS_OBS, " +
                                                               "               GETDATE()     , VL_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO , CD_OBRA, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, " +
                                                               "AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, " +
                                                               "VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO" +
                                                               " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rsNotas.Fields("CD_ITEM").Value & "", Ds_Cme_Item)
                                Call Procedures.Lei_Transparencia_Servicos(Me, "", cd_lancamento_nota, CStr(NrItems))
                                NrItems += 1
                            End If
                        End If
                        NrItem += 1

                        If IsNumeric(rsNotas.Fields("CD_IMPORTACAO").Value) Then
                            ' All temporary rows carry this budget's code, so this block runs
                            ' once, on the first row. It marks the budget with status 2 and adds
                            ' the form's discount, other costs, freight and FOB freight to the
                            ' header.
                            If Cd_Importacao_Anterior_NF <> rsNotas.Fields("CD_IMPORTACAO").Value.ToString Then
                                Cd_Importacao_Anterior_NF = rsNotas.Fields("CD_IMPORTACAO").Value

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & Cd_Importacao_Anterior_NF)
                                GravarMD5($"CD_ORCAMENTO = {Cd_Importacao_Anterior_NF}", "TBL_ORCAMENTOS")
                                If txt_VlDesconto.Text > 0 Then
                                    ' Values go into the SQL as literals after CDbl and the
                                    ' comma-to-dot swap; zero or negative form values leave the
                                    ' header column untouched.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_lancamento_nota)
                                End If

                                If txt_VlOutras.Text > 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(txt_VlOutras.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_lancamento_nota)
                                End If

                                If txt_VlFrete_NF.Text > 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = VL_FRETE + " & Replace(CDbl(txt_VlFrete_NF.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_lancamento_nota)
                                End If

                                If txtValorFreteFOB.Text > 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE_FOB = VL_FRETE_FOB + " & Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_lancamento_nota)
                                End If

                                ' The header note always names the imported budget; wallet,
                                ' payment form and seller are appended only when their X_OBS_*
                                ' flags are on. Accents are stripped before writing.
                                Dim ObsNotanota As String = "Importado Orçamento Nr. " & Cd_Importacao_Anterior_NF & " "

                                If X_OBS_Carteira_NF = True Then
                                    ObsNotanota = ObsNotanota + "Carteira: " & lbl_Carteira.Text & " "
                                End If

                                If X_OBS_FrPagto_NF = True Then
                                    ObsNotanota = ObsNotanota + "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                                End If

                                If X_OBS_Vendedor_NF = True Then
                                    ObsNotanota = ObsNotanota + "Vendedor: " & lbl_Vendedor.Text & " "
                                End If

                                'Aqui Tem o OBS da NOTA FISCAL
                                ExecutarComTextos("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS, '') + ' ' + ? + ' ' WHERE CD_LANCAMENTO = " & cd_lancamento_nota, UtilitarioTexto.RemoverAcentos(ObsNotanota))
                            End If
                        End If
                        rsNotas.MoveNext()
                    Loop
                End If

                'OBS.IMPORTANTE DOS ITENS - TBL
                If Trim(ObsImportante) <> "" Then ExecutarComTextos("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' ' + ? WHERE CD_LANCAMENTO = " & cd_lancamento_nota, UtilitarioTexto.RemoverAcentos(ObsImportante))

                ' Called once more after all header updates in the loop, with the same launch
                ' filter.
                GravarMD5($"CD_LANCAMENTO = {cd_lancamento_nota}", "TBL_NOTAS_FATURAMENTO")
                rsNotas.Close()
                rsNotas = Nothing
                rsNotaImp = Nothing
            End If

            '== Atualiza a Ordem de Serviço Vinculada

            oRs = New ADODB.Recordset
            With oRs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' First direction: service orders that point at this budget through their CD_ORCAMENTO
            ' get status 2.
            sSql = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, sSql)

            sSql = ""

            If oRs.RecordCount > 0 Then
                Do While oRs.EOF = False

                    If IsNumeric(oRs.Fields("CD_ORCAMENTO").Value) Then
                        '== Atualiza o Status da Ordem de Serviço Atual
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço [" & oRs.Fields("CD_ORDEM").Value & "] Vinculada."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & oRs.Fields("CD_ORDEM").Value)
                        GravarMD5($"CD_ORDEM = {oRs.Fields("CD_ORDEM").Value}", "TBL_ORDEM_SERVICO")
                    End If

                    oRs.MoveNext()
                Loop
            End If

            '==VERIFICANDO SE EXISTE UMA ORDEM DE SERVIÇO VINCULADO
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Serviço Vinculado."
            Application.DoEvents()

            ' The recordset is closed so it can be reopened with the second query.
            If oRs.State = 1 Then oRs.Close()

            ' Second direction: the service order that this budget points at through
            ' CD_ORDEM_SERVICO also gets status 2, so the link is covered from either side.
            sSql = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, sSql)

            sSql = ""

            If oRs.RecordCount > 0 Then

                If IsNumeric(oRs.Fields("CD_ORDEM_SERVICO").Value) Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço [" & oRs.Fields("CD_ORDEM_SERVICO").Value & "] Vinculada."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & oRs.Fields("CD_ORDEM_SERVICO").Value)
                    GravarMD5($"CD_ORDEM = {oRs.Fields("CD_ORDEM_SERVICO").Value}", "TBL_ORDEM_SERVICO")
                End If
            End If
            oRs.Close()
            oRs = Nothing

            Mensagem_Final = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

            ' With form 1 the services are billed by Gera_Nota_Venda_Servicos, which leaves its
            ' launch code in Codigo_Pesquisado. A failure there ends the run with the product
            ' launch already written.
            If Nr_Forma_Faturamento = 1 Then
                'Gera Notas de Serviço Vinculada
                If Not Gera_Nota_Venda_Servicos() Then
                    Procedures.Loading_Fim()
                    Exit Sub
                Else
                    'Após a Geração se Períodicas apagamos o Lançamento de Serviços se não existir itens
                    'Pois o Produto tem mais prioridade
                    If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & cd_lancamento_nota) <= 0 Then
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & cd_lancamento_nota)

                        If Codigo_Pesquisado > 0 Then
                            Mensagem_Final = Mensagem_Final + vbNewLine & "Código de Lançamento Número: " & Codigo_Pesquisado
                            cd_lancamento_nota = CStr(Codigo_Pesquisado)
                        End If

                    Else 'Se tiver itens, exibimos a Mensagem final de Codigos de lancamento.
                        If Codigo_Pesquisado > 0 Then
                            Mensagem_Final = Mensagem_Final + vbNewLine & "Códigos de Lançamento Números: " & cd_lancamento_nota & " e " & Codigo_Pesquisado
                        Else
                            Mensagem_Final = Mensagem_Final + vbNewLine & "Código de Lançamento Número: " & cd_lancamento_nota
                        End If
                    End If
                End If
            Else
                Mensagem_Final = Mensagem_Final + vbNewLine & "Código de Lançamento Número: " & cd_lancamento_nota
            End If

            Gravar_Log_Manual(Me.lbl_Cod.Text, "TBL_ORCAMENTOS", "", "GEROU NOTA FATURAMENTO" & " - FUNCAO: " & MethodBase.GetCurrentMethod().Name, "", Me)

            ' The header FCP ST value is replaced by the sum over its items; a launch without
            ' items gets NULL from SUM.
            ConexaoBd.CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET VL_FCP_ST = (SELECT SUM(VL_FCP_ST) FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {cd_lancamento_nota}) WHERE CD_LANCAMENTO =  {cd_lancamento_nota}")

            frm_Principal.st_Status.Text = "Aguarde... Calculando Retenções."
            Application.DoEvents()

            ' Retentions are computed before the cost-apportionment and total procedures run on
            ' the launch.
            _notaFiscalVendaServico.CalcularRetencoesNotaFiscalGerada(CInt(cd_lancamento_nota))

            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & cd_lancamento_nota)
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & cd_lancamento_nota)
            ' The separate services launch, when one was produced, gets the same apportionment and
            ' total procedures.
            If IsNumeric(Codigo_Pesquisado) AndAlso Codigo_Pesquisado > 0 Then
                ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
                ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
            End If

            ' The tax-reform totals are written to the header before the payments are copied to
            ' the invoice.
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", cd_lancamento_nota, txt_Cliente.Text)

            CopiarPagamentosNotaVendaGerada(cd_lancamento_nota)

            If Not X_Faturamento_Rapido Then
                MsgBox(Mensagem_Final, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            Procedures.GravarMD5($"CD_LANCAMENTO = {cd_lancamento_nota}", "TBL_NOTAS_FATURAMENTO")

            ' Codigo_Pesquisado is set to the budget code so that Localizar reloads this budget
            ' with its new status. It is reassigned to the invoice launch afterwards, so these two
            ' steps must keep this order.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            '== Verifica a Regra de Impostis Padrão.
            Funcoes.Verifica_Regra_Impostos(Me, cd_lancamento_nota)

            Call New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico().GerarBaseCalculoImpostosServicos(CInt(cd_lancamento_nota))

            ' Only the counts are used: a launch with services and no items opens the NFS-e
            ' screen, anything else opens the standard invoice screen.
            dadosItens = _repositorioFaturamento.ObterItens(CInt(cd_lancamento_nota))
            Dim dadosServicos = _repositorioFaturamento.ObterServicos(CInt(cd_lancamento_nota))
            Dim quantidadeDadosItens = If(Not dadosItens Is Nothing, dadosItens.Count(), 0)
            Dim quantidadeDadosServicos = If(Not dadosServicos Is Nothing, dadosServicos.Count(), 0)

            Codigo_Pesquisado = cd_lancamento_nota
            cd_lancamento_nota = ""
            Cd_Importacao_Anterior_NF = ""
            ' cd_lancamento_nota, the import marker and CodLancamentoServico are cleared after the
            ' invoice code has been handed to Codigo_Pesquisado.
            CodLancamentoServico = String.Empty

            If Codigo_Pesquisado > 0 Then
                If X_Faturamento_Rapido = False Then
                    ' frm_Nome tells the invoice screen whether it was opened by normal or by
                    ' quick billing; the quick path also skipped the success message above.
                    frm_Nome = "CHAMOU_CADASTRO"
                Else
                    frm_Nome = "CHAMOU_CADASTRO_RAPIDO"
                End If

                If quantidadeDadosServicos > 0 AndAlso quantidadeDadosItens = 0 Then
                    ' An open invoice form instance is disposed before the chosen screen is shown.
                    If Not frm_Notas_Faturamento.IsDisposed Then frm_Notas_Faturamento.Dispose()
                    Call Procedures.CentraMDIFilho(frm_Principal, frm_Notas_Faturamento_NFSe, 1)
                Else
                    If Not frm_Notas_Faturamento.IsDisposed Then frm_Notas_Faturamento.Dispose()
                    Procedures.Get_Tela_Padrao(2)
                End If
            End If
        Catch ex As Exception
            ' Any exception in the steps above ends up here, reported with the method name.
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a statement whose "?" placeholders are filled, in order, by the given texts as Unicode
    ''' input parameters, so text values never have to be quoted into the SQL.
    ''' </summary>
    Private Sub ExecutarComTextos(sql As String, ParamArray textos() As String)
        Dim comando As New ADODB.Command
        comando.ActiveConnection = ConexaoBd.CnBanco
        comando.CommandText = sql
        For Each texto As String In textos
            ' A Nothing text is sent as an empty string, so a placeholder always gets a value.
            Dim valor As String = If(texto, "")
            ' ADO needs a positive size for a variable-length parameter, so an empty string is
            ' declared with size 1 and any other text with its own length.
            comando.Parameters.Append(comando.CreateParameter(, ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, valor.Length), valor))
        Next
        comando.Execute()
    End Sub

End Class
