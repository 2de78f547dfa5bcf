' Prepares the import screen when it opens, adapting it to whichever calling screen asked for it.
' The Load handler reads the caller's name from the shared frm_Chamou value, loads company,
' branch, purchasing, order, billing and user settings into form-level flags, and then uses one
' Select Case per caller to fill the source-type combo, set the title and enable or lock the
' matching controls. Some callers also clear this user's rows from the temporary import table and
' load their records at once. Services and repositories built on one shared data context are
' created at the end, after all settings are read.
Imports System.Linq
Imports System.Data.SqlClient
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.CamadaNegocio
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entidades.Extensions
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.AcessoDados
Imports Mivorio.Empresarial.Repositorio.Localizacao
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports AutoMapper
Imports Mivorio.Empresarial.Entidades.ViewModels.Faturamentos
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Entidades.ViewModels.Shared.Produtos
Imports Mivorio.Empresarial.Entidades.ViewModels
Imports Mivorio.Empresarial.Enumeracoes
Imports Mivorio.Empresarial.Entidades.Extensions.DbContextExtension
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
Imports Mivorio.Empresarial.Entidades.DAOs
Imports Mivorio.Empresarial.Entidades.Extensions.ValidacaoException
Imports Mivorio.Empresarial.Extensions
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.DBO.Entidades
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios.Modelos
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every setup step inside one Try, so the first failure (a missing setting, a bad
    ''' conversion, an absent column) skips all later steps, including the service creation at the
    ''' end, and goes to Trata_Erros with the method name added.
    ''' </summary>
    Private Sub frm_Importar_Lancamentos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The tab-order manager is bound to this form and applied inside the Try, so a failure
        ' while setting tab order is reported like any other load error.
        Dim v_trataFormulario As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            v_trataFormulario.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions and menu hints are applied before any control is enabled or disabled
            ' below, so the caller-specific switches later in this method have the final say over
            ' those controls.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            ' One data context is taken from the IoC kernel and passed, cast to BancoContextoBase
            ' where needed, to the purchasing service here and to most services built at the end,
            ' so they share it.
            _contexto = IoC.Kernel.[Get](Of BancoContexto)()
            _compraServico = New Compras.CompraServico(DirectCast(_contexto, BancoContextoBase), Codigo_Empresa, Codigo_Filial)
            ' Built before the caller Select because the purchase-order and entry-invoice cases
            ' pass their titles and combo text through its FormatarMensagemRamoAtividade.
            Dim ramoAtividadeReposotorio As New Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico(DirectCast(_contexto, BancoContextoBase), Variaveis.Codigo_Empresa)
            ' Starts as an empty list on each load, so nothing kept from an earlier opening of the
            ' form carries into this session.
            Configuracao_Modulo = New List(Of Configuracao_Importar_Lancamentos)

            ' These controls start disabled and only the callers that need them turn them back on:
            ' observation for entry invoices, document type for other notes and sale-by-order.
            lab_OBS.Enabled = False
            txt_OBS.Enabled = False
            btn_TipoDoc.Enabled = False
            lab_TipoDoc.Enabled = False
            txt_TipoDoc.Enabled = False
            ' The three quantity columns (billed, to bill, balance) are hidden by default; nothing
            ' in this method shows them again.
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURADA").Visible = False
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURAR").Visible = False
            dgv_Detalhamento.Columns("NR_QUANTIDADE_SALDO").Visible = False

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' The recordset uses the shared connection with a client-side cursor, so its rows stay
            ' readable after they are fetched.
            TbImportar_Faturamento.ActiveConnection = CnBanco
            TbImportar_Faturamento.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Alinha_Header()

            Call Carrega_Configuracoes_Empresa()

            Call Carrega_Configuracoes_Usuario()

            ' The branch state is copied from the main form's status bar text, so it reflects
            ' whatever that form shows at this moment.
            Ds_UF_Filial = frm_Principal.st_UF.Text

            ' The caller name is copied into frm_Importar and the shared value is then cleared, so
            ' a later opening of this form does not reuse a stale caller. Both Select Case blocks
            ' below test this copy.
            frm_Importar = frm_Chamou

            frm_Chamou = ""

            ' Each settings block below follows the same pattern: read the first row of the first
            ' table and convert columns with CBool or CInt over ToString. An empty result leaves
            ' the flags unchanged, but a DBNull column becomes "" and CBool("") throws, which ends
            ' the load through the Catch.
            Dim TbEmpresa As New DataSet

            TbEmpresa = Get_Configuracoes_Empresa()

            If TbEmpresa.Tables.Count > 0 Then

                If TbEmpresa.Tables(0).Rows.Count > 0 Then

                    ' Read here so the entry-invoice case below can decide whether to enable the
                    ' lot controls.
                    Usa_Controle_por_Lote = CBool(TbEmpresa.Tables(0).Rows(0)("X_USA_CONTROLE_LOTES").ToString())

                End If

            End If

            Dim TbFilial As New DataSet

            TbFilial = Get_Configuracoes_Filial()

            If TbFilial.Tables.Count > 0 Then

                If TbFilial.Tables(0).Rows.Count > 0 Then

                    X_Nome_Venda_Produto = CBool(TbFilial.Tables(0).Rows(0)("X_NOME_VENDA_MATERIAIS").ToString())

                End If
            End If


            Dim TbCompra As New DataSet

            TbCompra = Get_Configuracoes_Compras()

            If TbCompra.Tables.Count > 0 Then

                If TbCompra.Tables(0).Rows.Count > 0 Then

                    ' CBool over ToString accepts "True"/"False" and numeric text, so a bit column
                    ' read as either form converts. For example "1" gives True and "0" gives
                    ' False.
                    X_Desdobrar_Custo_Item = CBool(TbCompra.Tables(0).Rows(0)("X_DESDOBRAR_CUSTO_ITEM_NF_ENTRADA").ToString())

                    X_Validar_Saldo_Importacao_NF_Entrada = CBool(TbCompra.Tables(0).Rows(0)("X_VALIDAR_SALDO_IMPORTACAO_NF_ENTRADA_PARCIAL").ToString())

                    X_Validar_Saldo_Importacao_Ordem_Compra = CBool(TbCompra.Tables(0).Rows(0)("X_VALIDAR_SALDO_IMPORTACAO_ORDEM_COMPRA_PARCIAL").ToString())

                    X_Validar_Grade_Tributaria_Importacao_Ordem_Compra = CBool(TbCompra.Tables(0).Rows(0)("X_VALIDAR_GRADE_TRIBUTARIA_IMPORTACAO_ORDEM_COMPRA").ToString())

                    X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao = CBool(TbCompra.Tables(0).Rows(0)("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO").ToString())

                    X_Gerar_Qualificacao_Fornecedor_Automaticamente_Importacao_OC = CBool(TbCompra.Tables(0).Rows(0)("X_GERAR_QUALIFICACAO_FORNECEDOR_AUTOMATICAMENTE_IMPORTACAO_OC").ToString())

                    ' CInt over ToString needs numeric text; a decimal such as "7.5" is rounded by
                    ' CInt, and non-numeric text throws.
                    Nr_Nota_Qualificacao_OC_Dentro_Prazo = CInt(TbCompra.Tables(0).Rows(0)("NR_NOTA_QUALIFICACAO_OC_DENTRO_PRAZO").ToString())

                    Nr_Nota_Qualificacao_OC_Atrasada = CInt(TbCompra.Tables(0).Rows(0)("NR_NOTA_QUALIFICACAO_OC_ATRASADA").ToString())

                End If

            End If

            Dim TbPedidos As New DataSet

            TbPedidos = Get_Configuracoes_Pedidos()

            If TbPedidos.Tables.Count > 0 Then

                If TbPedidos.Tables(0).Rows.Count > 0 Then

                    ' All order flags come from the same first row, so if that row lacks any one
                    ' of these columns, the flags after it are never set.
                    X_Usa_Restricao = CBool(TbPedidos.Tables(0).Rows(0)("X_USA_RESTRICAO").ToString()) ' Se utiliza Restricao nos Pedidos

                    X_OBS_Carteira_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_OBS_CARTEIRA_NF").ToString())

                    X_OBS_FrPagto_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_OBS_FORMA_PAGAMENTO_NF").ToString())

                    X_OBS_Vendedor_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_OBS_VENDEDOR_NF").ToString())

                    X_Ordem_Alfabetica = CBool(TbPedidos.Tables(0).Rows(0)("X_GERAR_ITENS_ORDEM_ALFABETICA").ToString())

                    X_Agrupar = CBool(TbPedidos.Tables(0).Rows(0)("X_AGRUPAR_PRODUTOS_IMPORTACAO").ToString())

                    X_Custo_Medido_Outras_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_USA_CUSTO_MEDIO_IMPORTAR_OUTRAS_NF").ToString())

                    X_Validar_Saldo_Importacao_Pedidos = CBool(TbPedidos.Tables(0).Rows(0)("X_VALIDAR_SALDO_IMPORTACAO_PARCIAL").ToString())


                    X_Importar_Parcelas_Pedidos_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_EXPORTAR_PARCELAS_NF").ToString())

                    X_Exportar_Cod_Pedido_OBS_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_EXPORTAR_CODIGO_PEDIDO_OBS_NF").ToString())

                    X_Exportar_Obs_Item_Pedido = CBool(TbPedidos.Tables(0).Rows(0)("X_EXPORTAR_OBS_ITEM").ToString())

                    X_Regra_OBS_Gerar_NF = CBool(TbPedidos.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString())

                    X_Gerar_Saldo_Integral = CBool(TbPedidos.Tables(0).Rows(0)("X_GERAR_SALDO_INTEGRAL").ToString())

                End If

            End If


            Dim TbFaturamento As New DataSet

            TbFaturamento = Get_Configuracoes_Faturamento()

            If TbFaturamento.Tables.Count > 0 Then

                If TbFaturamento.Tables(0).Rows.Count > 0 Then

                    ' The document type is taken from settings only when the text is numeric;
                    ' otherwise, and when the table or row is missing, it falls back to the
                    ' literal "5". The branches cover every path, so Cod_Tipo_Documento is set
                    ' whenever this point is reached.
                    If IsNumeric(TbFaturamento.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString()) Then

                        Cod_Tipo_Documento = TbFaturamento.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF").ToString()

                    Else

                        Cod_Tipo_Documento = "5"

                    End If

                    ' The two billing flags are set only in the branch that finds a row; when no
                    ' row exists they keep their earlier values.
                    X_Reprocessar_IRRF_NF = CBool(TbFaturamento.Tables(0).Rows(0)("X_REPROCESSAR_IRRF_NF").ToString()) ' Se o IRRF deve ser reprocessado

                    X_Deduzir_Desconto_Financeiro = CBool(TbFaturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString())

                Else

                    Cod_Tipo_Documento = "5"

                End If
            Else
                Cod_Tipo_Documento = "5"
            End If

            Dim TbUsuario As New DataSet

            TbUsuario = Get_Configuracoes_Usuario()

            If TbUsuario.Tables.Count > 0 Then

                If TbUsuario.Tables(0).Rows.Count > 0 Then

                    ' PermiteAlterarVendedor must be read here, before the caller Select, because
                    ' the sales-invoice case uses it to decide whether to pre-check
                    ' X_Vendedor_Tela.
                    X_Importar_Pedidos_Parcial = CBool(TbUsuario.Tables(0).Rows(0)("X_USAR_PADRAO_PARCIAL_IMPORTAR_PEDIDO").ToString())

                    PermiteAlterarVendedor = CBool(TbUsuario.Tables(0).Rows(0)("X_PERMITE_ALTERAR_VENDEDOR").ToString())

                End If

            End If

            ' The query has no WHERE clause, so the value comes from whatever first row the
            ' configuration table returns, converted to Boolean by retornarValorConsulta.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA")

            ' The first Select handles only the sales-indicator controls: they are disabled for
            ' the two sales-invoice callers and enabled for every other caller, including names
            ' the second Select does not match.
            Select Case frm_Importar

                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe"   ' Notas Saida

                    txt_Vendedor_Indicador_Venda.Enabled = False
                    lbl_Vendedor_Indicador_Venda.Enabled = False
                    lab_Vendedor_Indicador_Venda.Enabled = False
                    btn_Indicador_Venda.Enabled = False

                Case Else

                    txt_Vendedor_Indicador_Venda.Enabled = True
                    lbl_Vendedor_Indicador_Venda.Enabled = True
                    lab_Vendedor_Indicador_Venda.Enabled = True
                    btn_Indicador_Venda.Enabled = True
            End Select

            ' The second Select configures the source list and controls per caller. A caller name
            ' that matches no case leaves the combo and controls as set by the designer and the
            ' steps above.
            Select Case frm_Importar

                Case "frm_Orcamentos"

                    X_Vendedor_Tela.Enabled = False

                    ' A single source type is offered and selected, so budgets import from orders;
                    ' the Obra controls are disabled and cleared so no work reference carries
                    ' over.
                    cmb_Tipo.Items.Clear()
                    cmb_Tipo.Items.Add("PEDIDOS")
                    cmb_Tipo.SelectedIndex = 0

                    Me.Text = "Importar Lançamentos para Emissão de Orçamentos"

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True
                    btn_Agrupar_Produtos.Enabled = False

                Case "frm_Pedidos", "frm_Pedidos_Rapido"

                    X_Vendedor_Tela.Enabled = False

                    ' Orders import from budgets, the mirror of the budget case above; grouping is
                    ' disabled in both.
                    cmb_Tipo.Items.Clear()
                    cmb_Tipo.Items.Add("ORÇAMENTOS")
                    cmb_Tipo.SelectedIndex = 0

                    Me.Text = "Importar Lançamentos para Emissão de Pedidos"

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True
                    btn_Agrupar_Produtos.Enabled = False


                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe"

                    ' Sales invoices offer six source types; index 0 selects budgets by default,
                    ' and Obra and grouping stay enabled for this caller.
                    cmb_Tipo.Items.Clear()
                    cmb_Tipo.Items.Add("ORÇAMENTOS")
                    cmb_Tipo.Items.Add("PEDIDOS")
                    cmb_Tipo.Items.Add("REQUISIÇÕES")
                    cmb_Tipo.Items.Add("ORDEM DE SERVIÇO")
                    cmb_Tipo.Items.Add("OUTRAS NOTAS")
                    cmb_Tipo.Items.Add("PRÉ-VENDA")
                    cmb_Tipo.SelectedIndex = 0

                    Me.Text = "Importar Lançamentos para Emissão de Nota Fiscal de Venda"

                    ' The seller-from-screen option is enabled here, and it is pre-checked when
                    ' the user may not change the seller, so the user starts with the screen's
                    ' seller as the default.
                    X_Vendedor_Tela.Enabled = True
                    If Not PermiteAlterarVendedor Then
                        X_Vendedor_Tela.Checked = True
                    End If

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = True
                    btn_Obra.Enabled = True
                    lab_Obra.Enabled = True

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True

                    btn_Agrupar_Produtos.Enabled = True

                    X_Natureza_Produto.Checked = True

                    ' The billing settings are read again just for species and brand; an empty
                    ' table leaves Ds_Especie and Ds_Marca unchanged.
                    Dim TbFat As New DataSet

                    TbFat = Get_Configuracoes_Faturamento()

                    If TbFat.Tables.Count > 0 Then

                        If TbFat.Tables(0).Rows.Count > 0 Then

                            Ds_Especie = TbFat.Tables(0).Rows(0)("DS_ESPECIE").ToString()

                            Ds_Marca = TbFat.Tables(0).Rows(0)("DS_MARCA").ToString()

                        End If

                    End If

                    Dim tbOS As New DataSet

                    tbOS = Get_Configuracoes_OS()

                    If tbOS.Tables.Count > 0 Then

                        If tbOS.Tables(0).Rows.Count > 0 Then

                            ' Both flags come from the service-order settings row and are set only
                            ' for the sales-invoice callers, since only this case reads them.
                            utilizaPlacaKmObsOS = CBool(tbOS.Tables(0).Rows(0)("X_GERAR_VEICULO_OS_AGRUPADA").ToString())

                            VendedorTecnico = CBool(tbOS.Tables(0).Rows(0)("X_TECNICO_VENDEDOR").ToString())

                        End If

                    End If

                    cmb_Importar_Parcial.Enabled = True
                    lab_Importar_Parcial.Enabled = True

                Case "frm_Notas_Faturamento_Venda_Ordem"

                    X_Vendedor_Tela.Enabled = False

                    ' The code is read from the invoice form's label and converted with CLng, so a
                    ' blank or non-numeric label throws and aborts the load; the same text is kept
                    ' unconverted in Cod_Nota_Faturamento_Venda_Ordem below.
                    Codigo_Pesquisado = CLng(frm_Notas_Faturamento.lbl_Cod.Text)

                    cmb_Tipo.Items.Clear()
                    ' The source is fixed to sale invoices and the combo is locked, because this
                    ' caller generates notes from one given invoice rather than from a search.
                    cmb_Tipo.Items.Add("NOTAS DE VENDA")
                    cmb_Tipo.SelectedIndex = 0
                    cmb_Tipo.Enabled = False

                    Me.Text = "Gerar Lançamentos para Emissão de Outras Notas Fiscais"

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    Cod_Nota_Faturamento_Venda_Ordem = frm_Notas_Faturamento.lbl_Cod.Text

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True

                    btn_Agrupar_Produtos.Enabled = False

                    btn_TipoDoc.Enabled = True
                    lab_TipoDoc.Enabled = True
                    txt_TipoDoc.Enabled = True

                    ' DoEvents lets the status text repaint before the DELETE blocks the UI
                    ' thread.
                    st_Pesquisa.Text = "Aguarde... Limpando Tabela Temporária"

                    System.Windows.Forms.Application.DoEvents()

                    ' Clears the temporary import rows whose CD_USUARIO equals the current user
                    ' before loading, so rows left from an earlier import do not mix with the new
                    ' ones.
                    CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

                    ' Search is disabled because the records are loaded at once by the call below,
                    ' not by the user's search.
                    btn_Pesquisar.Enabled = False

                    Get_Notas_Faturamento_Venda_Ordem()

                    ' The document type from settings (or the "5" fallback) is placed in the field
                    ' and validated by calling the Validating handler directly with a new
                    ' CancelEventArgs. Its Cancel result is not checked here, so the load
                    ' continues whatever the handler decides.
                    txt_TipoDoc.Text = Cod_Tipo_Documento

                    Dim Obj As New System.ComponentModel.CancelEventArgs

                    Call txt_TipoDoc_Validating(Me, Obj)

                    ' Cleared after the forced validation so the value it left does not carry into
                    ' later field handling.
                    txt_DescCampo = ""

                Case "frm_Outras_Notas"

                    X_Vendedor_Tela.Enabled = False

                    cmb_Tipo.Items.Clear()
                    ' Other notes offer six source types, from sale invoices to budgets; partial
                    ' import and document type are enabled for this caller.
                    cmb_Tipo.Items.Add("NOTAS DE VENDA")
                    cmb_Tipo.Items.Add("PEDIDOS")
                    cmb_Tipo.Items.Add("OUTRAS NOTAS")
                    cmb_Tipo.Items.Add("ORDEM DE COMPRA")
                    cmb_Tipo.Items.Add("NOTAS DE COMPRA")
                    cmb_Tipo.Items.Add("ORÇAMENTOS")
                    cmb_Tipo.SelectedIndex = 0

                    Me.Text = "Importar Lançamentos para Emissão de Outras Notas"

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True
                    btn_Agrupar_Produtos.Enabled = True

                    btn_TipoDoc.Enabled = True
                    lab_TipoDoc.Enabled = True
                    txt_TipoDoc.Enabled = True

                    cmb_Importar_Parcial.Enabled = True
                    lab_Importar_Parcial.Enabled = True

                    ' Same forced document-type validation as the sale-by-order case:
                    ' Cod_Tipo_Documento goes into the field, and the Validating handler runs
                    ' before the user edits anything.
                    txt_TipoDoc.Text = Cod_Tipo_Documento

                    Dim Obj As New System.ComponentModel.CancelEventArgs

                    Call txt_TipoDoc_Validating(Me, Obj)

                    txt_DescCampo = ""

                Case "frm_Compras_Ordem_Compra"

                    X_Vendedor_Tela.Enabled = False

                    cmb_Tipo.Items.Clear()
                    ' The purchase-order caller imports only from quotations; seller controls are
                    ' disabled and their labels use regular weight, since no seller applies here.
                    cmb_Tipo.Items.Add("COTAÇÃO")
                    cmb_Tipo.SelectedIndex = 0

                    Me.Text = ramoAtividadeReposotorio.FormatarMensagemRamoAtividade("Importar Lançamentos para Emissão de Ordem de Compra")

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Regular)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Regular)

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = False
                    txt_Vendedor.Enabled = False
                    btn_Vendedor.Enabled = False
                    btn_Agrupar_Produtos.Enabled = False

                    Dim importarCotacaoParcial As Boolean
                    ' Reads X_IMPORTAR_COTACAO_PARCIAL for the current company and branch; CBool
                    ' of an empty or non-Boolean result throws, ending the load through the Catch.
                    importarCotacaoParcial = CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 "X_IMPORTAR_COTACAO_PARCIAL",
                                                 "SEL_CONFIGURACOES_COMPRAS",
                                                 "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial))


                    ' Partial import is offered for quotations only when that setting is True;
                    ' otherwise the combo and its label stay disabled.
                    cmb_Importar_Parcial.Enabled = importarCotacaoParcial
                    lab_Importar_Parcial.Enabled = importarCotacaoParcial

                Case "frm_NotaFiscal_Entrada"

                    X_Vendedor_Tela.Enabled = False

                    cmb_Tipo.Items.Clear()
                    ' The single source item goes through the same activity-based formatting as
                    ' the title and is upper-cased to match the other combo items.
                    cmb_Tipo.Items.Add(ramoAtividadeReposotorio.FormatarMensagemRamoAtividade("ORDEM DE COMPRA").ToUpper())
                    cmb_Tipo.SelectedIndex = 0

                    Me.Text = ramoAtividadeReposotorio.FormatarMensagemRamoAtividade("Importar Lançamentos para Emissão de Nota Fiscal de Entrada")

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = True
                    btn_Obra.Enabled = True
                    lab_Obra.Enabled = True
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""
                    ' Entry invoices are the only caller that enables and clears the observation
                    ' field disabled at the start.
                    txt_OBS.Enabled = True
                    lab_OBS.Enabled = True
                    txt_OBS.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = False
                    txt_Vendedor.Enabled = False
                    btn_Vendedor.Enabled = False
                    cmb_Importar_Parcial.Enabled = True
                    lab_Importar_Parcial.Enabled = True

                    ' The lot controls are enabled only when the company uses lot control, read
                    ' from the company settings earlier in this method; otherwise they keep their
                    ' designer state.
                    If Usa_Controle_por_Lote Then

                        lab_Lote.Enabled = True
                        txt_Lote.Enabled = True
                        btn_Lote.Enabled = True
                        lbl_Lote.Enabled = True

                    End If

                    btn_Agrupar_Produtos.Enabled = False

                    ' Service nature is disabled for entry invoices, so it cannot be selected for
                    ' this caller.
                    X_Natureza_Servico.Enabled = False

                    ' Branch settings are loaded again here, after the controls above are set, for
                    ' this caller only.
                    Carrega_Configuracoes_Filial()

                Case "frm_Busca_Pedidos_Pendentes"

                    X_Vendedor_Tela.Enabled = False

                    cmb_Tipo.Items.Clear()
                    cmb_Tipo.Items.Add("ORÇAMENTOS")
                    cmb_Tipo.Items.Add("PEDIDOS")
                    cmb_Tipo.Items.Add("REQUISIÇÕES")
                    ' Index 1 selects PEDIDOS, and the combo is locked so pending orders are
                    ' always imported as orders; Get_Pedidos below loads them straight after the
                    ' temporary table is cleared.
                    cmb_Tipo.SelectedIndex = 1
                    cmb_Tipo.Enabled = False

                    Me.Text = "Importar Lançamentos para Emissão de Nota Fiscal de Venda"

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True

                    cmb_Importar_Parcial.Enabled = True
                    lab_Importar_Parcial.Enabled = True

                    btn_Agrupar_Produtos.Enabled = False

                    st_Pesquisa.Text = "Aguarde... Limpando Tabela Temporária"

                    System.Windows.Forms.Application.DoEvents()

                    CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

                    btn_Pesquisar.Enabled = False

                    Dim TbFat As New DataSet

                    TbFat = Get_Configuracoes_Faturamento()

                    If TbFat.Tables.Count > 0 Then

                        If TbFat.Tables(0).Rows.Count > 0 Then

                            Ds_Especie = TbFat.Tables(0).Rows(0)("DS_ESPECIE").ToString()

                            Ds_Marca = TbFat.Tables(0).Rows(0)("DS_MARCA").ToString()

                        End If

                    End If

                    ' Product nature is checked before Get_Pedidos runs, so the load starts with
                    ' that option already set.
                    X_Natureza_Produto.Checked = True

                    Get_Pedidos()

                Case "frm_Busca_Orcamentos_Pendentes"

                    X_Vendedor_Tela.Enabled = False

                    cmb_Tipo.Items.Clear()
                    cmb_Tipo.Items.Add("ORÇAMENTOS")
                    cmb_Tipo.Items.Add("PEDIDOS")
                    cmb_Tipo.Items.Add("REQUISIÇÕES")
                    ' Index 0 selects ORÇAMENTOS and the combo is locked; the setup is otherwise
                    ' the same as the pending-orders case, but Get_Orcamentos loads the records.
                    cmb_Tipo.SelectedIndex = 0
                    cmb_Tipo.Enabled = False

                    Me.Text = "Importar Lançamentos para Emissão de Nota Fiscal de Venda"

                    'Seta Fonte do label do campo para Bold
                    lab_Carteira.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_FrPagto.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_Vendedor.Font = New Font("Tahoma", 8, FontStyle.Bold)
                    lab_CME.Font = New Font("Tahoma", 8, FontStyle.Bold)

                    txt_Obra.Enabled = False
                    btn_Obra.Enabled = False
                    lab_Obra.Enabled = False
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    lab_Carteira.Enabled = True
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                    lab_FrPagto.Enabled = True
                    txt_FrPagto.Enabled = True
                    btn_FrPagto.Enabled = True
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True

                    cmb_Importar_Parcial.Enabled = True
                    lab_Importar_Parcial.Enabled = True

                    btn_Agrupar_Produtos.Enabled = False

                    st_Pesquisa.Text = "Aguarde... Limpando Tabela Temporária"

                    System.Windows.Forms.Application.DoEvents()

                    CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

                    btn_Pesquisar.Enabled = False

                    Dim TbFat As New DataSet

                    TbFat = Get_Configuracoes_Faturamento()

                    If TbFat.Tables.Count > 0 Then

                        If TbFat.Tables(0).Rows.Count > 0 Then

                            Ds_Especie = TbFat.Tables(0).Rows(0)("DS_ESPECIE").ToString()

                            Ds_Marca = TbFat.Tables(0).Rows(0)("DS_MARCA").ToString()
                        End If
                    End If

                    Get_Orcamentos()

            End Select

            ' Saved window settings are applied after the caller-specific setup, so they can
            ' change what the Select Case set.
            Call Carregar_Configuracao_Janela()

            ' These two assignments run after every case, so the user-level permission overrides
            ' any seller enabling done in the Select, including the purchase cases that disabled
            ' it.
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor

            ' Services are created last and share the context from the start of the method; some
            ' use RepositorioBaseEmpresarial.ObterInstancia instead. Because they come after all
            ' settings, any earlier exception leaves these fields unset for the rest of the form's
            ' life.
            _importacaoOtrasNotasServico = New ImportacaoDadosOutrasNotasServico(_contexto, Variaveis.Codigo_Empresa, Variaveis.Codigo_Usuario)
            _pedidoRepositorio = New PedidoRepositorio(_contexto)
            _repositorioFaturamento = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _outrasNotasServico = New OutrasNotasServico(RepositorioBaseEmpresarial.ObterInstancia)
            _buscarOutrasNotasServico = New BuscarOutrasNotasServico(_contexto)
            _buscarFaturamentoServico = New BuscaFaturamentoServico(DirectCast(_contexto, BancoContextoBase))
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia(), _contexto)
            _classificacaoTributariaServico = New Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico(_contexto)
            _fcpServico = New Mivorio.Empresarial.Negocios.Fcp.FcpServico(_contexto, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)
        Catch ex As Exception
            ' The error text is the exception message plus the name of this method, and it is
            ' reported under this form's name; the form stays open with whatever setup finished
            ' before the failure.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
