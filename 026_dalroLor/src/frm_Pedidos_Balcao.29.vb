' Turns the counter order shown on this form into a sales invoice, entirely through SQL run on the
' shared ADODB connection. It first runs a series of checks and exits early on any failure: entity
' block, order code, grid rows, pending fields, an existing invoice, pending production orders,
' credit, and confirmation. It then copies the order's items and services into the per-user
' staging table TMP_IMPORTAR_LANCAMENTOS, inserts the invoice header, and walks the staged rows.
' For each row it resolves tax rates and the CME code and writes an invoice item or service row;
' on the first order row it also updates the order status and the header values. After the loop it
' copies commissions and payments, runs the total and tax routines, and opens the invoice form.
' Num_Fatura, X_Holder, the tax-rate variables and the module-level X_ flags carry state between
' these steps, so their order matters.
Imports System.Text
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.FormBase
Imports dalroLor.Exportacao
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Devolucao
Imports Mivorio.Empresarial.Servico.Financeiro
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Extensions

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub Gera_Nota_Venda()
        ' Per-item rate holders, all strings: xValorAl_ICMS takes AL_ICMS, xValorDesconto takes
        ' Al_ICMS_SUBST, xValorFrete takes AL_MARGEM_SUBST, xValorSeguro takes PR_REDUCAO, and
        ' xValorOutras feeds the service CSLL fallback. The names do not describe these contents,
        ' so follow the column each one is read from and written to.
        Dim xValorAl_ICMS As String
        Dim xValorDesconto As String
        Dim xValorFrete As String
        Dim xValorSeguro As String
        Dim xValorOutras As String
        Dim X_UF_Empresa As String
        Dim X_UF_Principal As String
        ' The CME code and description are overwritten for each staged row before they are used.
        ' They then go into the invoice item or service insert as literals.
        Dim xDS_CME As String = ""
        Dim X_CD_CME_Pedidos As String = ""
        Dim X_Num_NF As String
        Dim Num_Fatura As String
        ' Ja_Feito starts as False before the loop, and the service CME lookup and the service
        ' insert both run only while it stays False.
        Dim Ja_Feito As Boolean
        ' X_Holder remembers the last order code (CD_IMPORTACAO) that got the once-per-order
        ' updates. After the loop, a numeric X_Holder means at least one such row was handled,
        ' which enables the commission copy and is passed to GerarDefensivosNota.
        Dim X_Holder As String = ""
        Dim X_Obs_NF As String = ""
        ' Average entry cost of the current material. It is written into VL_CUSTO_MEDIO of each
        ' invoice item.
        Dim nCustoMedioEntrada As Decimal

        Try
            'Antes de gerar, fazemos uma verificação em Cadastro de Clientes se está marcado 'Não gerar NF Venda' para a entidade. Se estiver, rejeitamos a geração.
            If Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", LiteralCodigoSql(txt_Cliente.Text)), False) Then
                ' The flag is read from TBL_ENTIDADES for the client code in txt_Cliente. A
                ' non-numeric client code becomes NULL in the WHERE, and "= NULL" matches no row.
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' lbl_Cod.Text is concatenated unquoted into many SQL statements below, so anything
            ' non-numeric stops here before any statement is built from it.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' An order with no rows in the detail grid has nothing to invoice.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            'Verifica Campos Obrigatorios
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Verifica_ErrorProvider reports True while any control on this form still carries
                ' an error in the main form's ErrorProvider. Seta_Foco_Erro then moves focus to
                ' one of those controls.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Zera Variaveis
            xValorAl_ICMS = 0
            ' The integer 0 is stored in these String variables as "0" through implicit
            ' conversion. They are reassigned for every item inside the loop.
            xValorOutras = 0
            xValorDesconto = 0
            xValorFrete = 0
            xValorSeguro = 0

            ' UF of the client taken from SEL_CLIENTES. Later it is compared with the company UF
            ' shown in the main form's status bar to choose between the _DUF and _FUF CME columns.
            ' For example, client "SP" and company "SP" gives CD_CME_DUF; client "RJ" gives
            ' CD_CME_FUF.
            X_UF_Empresa = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & LiteralCodigoSql(txt_Cliente.Text))
            X_UF_Principal = frm_Principal.st_UF.Text

            'Verifica se Já Gerou a Nota Fiscal
            frm_Principal.st_Status.Text = ("Aguarde... Buscando Código Lançamento do Pedido NF.")
            ' DoEvents lets the status bar repaint before the blocking query. The same pattern
            ' follows every status message in this method.
            Application.DoEvents()
            ' A numeric CD_LANCAMENTO in TBL_NOTAS_FATURAMENTO for this order means an invoice
            ' already exists, which prevents invoicing the same order twice.
            Num_Fatura = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_PEDIDO = " & lbl_Cod.Text)
            If IsNumeric(Num_Fatura) Then
                MsgBox("Pedido já Faturado no Lançamento de Venda Nr: " & Num_Fatura, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The pending production-order test runs only when X_Permitir_Faturar_OP_Pendente is
            ' False. Verifica_OP_Pendente_Pedidos returning True aborts the generation.
            If Not X_Permitir_Faturar_OP_Pendente Then
                'Testa OP Pendentes no Pedido
                Dim X_Teste_OP As Boolean
                X_Teste_OP = Funcoes.Verifica_OP_Pendente_Pedidos(Me, lbl_Cod.Text)
                If X_Teste_OP Then Exit Sub
            End If

            ' When the credit-limit check fails, the user may ask for an override. frm_Chamou
            ' tells the authorization form who opened it. X_Autorizou_Credito is read right after
            ' the form call, so the authorization result must already be set when that call
            ' returns.
            If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PEDIDOS", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, lbl_Cod.Text) Then
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    frm_Chamou = Me.Name
                    Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not X_Autorizou_Credito Then Exit Sub
                Else
                    Exit Sub
                End If
            End If


            ' vbDefaultButton2 makes "No" the default answer, so pressing Enter does not start the
            ' generation.
            If MsgBox("Confirma Gerar Nota Fiscal do Pedido Nr: " & lbl_Cod.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            frm_Principal.st_Status.Text = ("Aguarde... Buscando Método de Cálculo Valor Unitário.")
            Application.DoEvents()

            Dim X_Metodo As String

            ' The unit-value method comes from the order configuration of the current company and
            ' branch. Only "0" and "1" are handled in the item insert below; with any other value
            ' no invoice item row is written, but the item numbering still advances.
            X_Metodo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_METODO_VALOR_UNITARIO_FATURAMENTO", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The staging table is shared by all users and partitioned by CD_USUARIO. Leftover
            ' rows from an earlier run for this user would otherwise be read by the loop as items
            ' of this invoice.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            'GRAVA ITENS
            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()
            ' Copies each order item into staging. CD_LANCAMENTO and CD_IMPORTACAO both receive
            ' the order code, and CD_ITEM_CADASTRO keeps the original item number. The quantity is
            ' VL_M2_CALCULADO when positive, so an item with 12.5 m² and NR_QUANTIDADE 3 is staged
            ' with 12.5. AL_PIS and AL_COFINS land in PR_PIS and PR_COFINS.
            If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Cod.Text) > 0 Then
                'Cria Filtro para o Recordset
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                       "(CD_LANCAMENTO,       CD_ITEM, CD_VENDEDOR, CD_ITEM_CADASTRO, CD_CME, DS_CME, CD_TABELA_PRECO, PR_COMISSAO, CD_ALMOXARIFADO, CD_LOTE, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE,                                                             VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, AL_ICMS, PR_PIS, PR_COFINS, AL_ICMS_ANTIGA, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, DS_OBS, CD_TIPO_EMBALAGEM, CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_DOCUMENTO, DS_OBSNF, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, CD_CST_IBS_CBS, VL_DESCONTO_RATEADO)" &
                       "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_VENDEDOR, CD_ITEM,          CD_CME, DS_CME, CD_TABELA_PRECO, PR_COMISSAO, CD_ALMOXARIFADO, CD_LOTE, CD_MATERIAL, " & Codigo_Usuario & ", CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_PEDIDO,     AL_ICMS, AL_PIS, AL_COFINS, AL_ICMS_ANTIGA, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, DS_OBS, CD_TIPO_EMBALAGEM, CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_DOCUMENTO, DS_OBSNF, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA,     NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, CD_CST_IBS_CBS, VL_DESCONTO_RATEADO " &
                       "FROM DBO.SEL_PEDIDOS_ITENS " &
                       "WHERE CD_PEDIDO = " & lbl_Cod.Text)
            End If

            'GRAVA SERViÇOS
            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
            Application.DoEvents()
            ' Services go into the same staging table with X_SERVICO = 1 and CD_SERVICO/DS_SERVICO
            ' stored as CD_MATERIAL/DS_MATERIAL. The loop later uses X_SERVICO to send each row to
            ' the item or the service branch.
            If Funcoes.Busca_Count("TBL_PEDIDOS_SERVICOS", "CD_PEDIDO = " & lbl_Cod.Text) > 0 Then
                'Cria Filtro para o Recordset
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                       "(CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_ITEM_CADASTRO, CD_CME, DS_CME, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL, DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, X_SERVICO, PR_COMISSAO, VL_DESCONTO_RATEADO)" &
                       "SELECT                                " & lbl_Cod.Text & ", CD_PEDIDO,     CD_ITEM, CD_ITEM,          CD_CME, DS_CME, CD_SERVICO, " & Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, 1,         PR_COMISSAO, VL_DESCONTO_RATEADO " &
                       "FROM DBO.SEL_PEDIDOS_SERVICOS " &
                       "WHERE CD_PEDIDO = " & lbl_Cod.Text)
            End If

            'VERIFICA A SERIE DE NF/NFe
            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()
            X_Num_NF = ""
            ' The series comes from the order type when one is filled in. When that yields
            ' nothing, it falls back to the order configuration of the company and branch. Without
            ' a numeric series no invoice can be numbered, so the method stops before writing the
            ' header.
            If Trim(txt_Tipo_Pedido.Text) <> "" Then
                X_Num_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & LiteralCodigoSql(txt_Tipo_Pedido.Text) & "")
            End If
            If Trim(X_Num_NF) = "" Then
                X_Num_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial)
            End If
            If Not IsNumeric(X_Num_NF) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbCrLf &
                       "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Pedidos." & vbCrLf &
                       "[Menu / Faturamento / Pedidos / Configurações]",
                        MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Procedures.Loading_Fim()
                Exit Sub

            End If

            '*************************************
            'COPIAR OBSERVAÇÕES DO ITEM INTEGRALMENTE
            '*************************************
            Call Procedures.Verifica_Importa_Obs_Item(Me, 1)
            ' Both calls run after the staging rows exist and before the header is inserted, so
            ' the staged observations and item numbers are final when the loop reads them.
            Ajusta_NrItens()


            frm_Principal.st_Status.Text = ("Aguarde... Gerando Dados da Nota Fiscal.")
            Application.DoEvents()

            'GRAVA CABEÇALHO DA FATURA DE VENDA
            X_Holder = ""

            ' The loading indicator started here is closed by Procedures.Loading_Fim after the
            ' totals procedures or on the service-CME abort path.
            Procedures.Loading_Inicia()

            ' The header insert script receives the series found above. Busca_Identity then reads
            ' the identity just generated for TBL_NOTAS_FATURAMENTO and uses it as the new invoice
            ' number.
            ConexaoBd.CnBanco.Execute(GerarScriptSqlInserirDadosCabecalhoNotasFaturamento(X_Num_NF))

            Num_Fatura = Funcoes.Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' GravarMD5 is called again for this header after the loop and for each item after its
            ' insert and update, so every later write to these rows in this method is followed by
            ' a new call.
            Procedures.GravarMD5($"CD_LANCAMENTO = {Num_Fatura}", "TBL_NOTAS_FATURAMENTO")

            ' Everything that needs the invoice number (items, services, order status,
            ' commissions) runs only when the identity came back numeric.
            If IsNumeric(Num_Fatura) Then
                '*************************************
                'ATUALIZA DESCONTO FINANCEIRO
                '*************************************
                Call Procedures.Atualiza_Desconto_Financeiro(Me, X_Deduzir_Desconto_Financeiro, txt_Cliente.Text, Num_Fatura)

                '*************************************
                'COPIAR ITENS DO PEDIDO
                '*************************************
                Dim X_RS_Tela As Recordset
                ' X_RS1 is reused for each per-material CME lookup; it is closed before each
                ' reopen because an open ADODB recordset cannot be opened again.
                Dim X_RS1 As Recordset
                Dim sSQL As String

                X_RS_Tela = New Recordset
                sSQL = ""

                X_RS1 = New Recordset
                Ja_Feito = False

                X_RS1.ActiveConnection = ConexaoBd.CnBanco
                X_RS1.CursorLocation = CursorLocationEnum.adUseClient

                X_RS_Tela.ActiveConnection = ConexaoBd.CnBanco
                X_RS_Tela.CursorLocation = CursorLocationEnum.adUseClient
                ' The sort order decides the invoice numbering. With X_Ordem_Alfabetica set, items
                ' are numbered by DS_MATERIAL instead of by order code, so the same order can
                ' produce different CD_ITEM values on the invoice.
                If Not X_Ordem_Alfabetica Then
                    sSQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_ITEM_CADASTRO, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS,0) AS DS_OBS, AL_FCP, AL_FCP_ST FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Else
                    sSQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_ITEM_CADASTRO, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS,0) AS DS_OBS, AL_FCP, AL_FCP_ST FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY DS_MATERIAL"
                End If
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_RS_Tela, sSQL)
                sSQL = String.Empty
                If X_RS_Tela.RecordCount > 0 Then
                    ' Items and services keep separate counters, each starting at 1, because they
                    ' go to different tables (TBL_NOTAS_FATURAMENTO_ITENS and
                    ' TBL_NOTAS_FATURAMENTO_SERVICOS).
                    Dim X_Item_Num As Integer = 1
                    Dim X_Item_Servico As Integer = 1
                    X_RS_Tela.MoveFirst()
                    ' Accumulates the distinct observations returned by the tax grid over all
                    ' rows. It may replace the header observation after the loop.
                    Dim observacao As String = ""
                    Do Until X_RS_Tela.EOF()

                        Dim retornoClassificacaoTributaria As Mivorio.Empresarial.Entities.Materiais.DadosGradeTributariaItem

                        ' The tax-grid lookup runs for every staged row, services included, using
                        ' the order origin and the code in txt_Codigo. It may return Nothing, and
                        ' each use below checks for that.
                        retornoClassificacaoTributaria = New BuscaGradeTributariaServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)(), Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, CInt(txt_Codigo.Text), Nothing).Buscar(CInt(X_RS_Tela.Fields("CD_MATERIAL").Value))

                        If X_RS_Tela.Fields("X_SERVICO").Value = False Then

                            ' The CME code and description start from the staged row. For items
                            ' they may then be replaced by the tax grid or by the material's
                            ' registration.
                            X_CD_CME_Pedidos = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & X_RS_Tela.Fields("CD_MATERIAL").Value() & " AND CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            xDS_CME = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & X_RS_Tela.Fields("CD_MATERIAL").Value() & " AND CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)

                            'CMEs
                            nCustoMedioEntrada = _materialRepositorio.BuscarCustoMedioMaterial(X_RS_Tela.Fields("CD_MATERIAL").Value(), Codigo_Empresa, Codigo_Filial)

                            ' Rates are read from the staged row when it carries a numeric order
                            ' code. Each Busca_Campo_Tabela call matches on order code, item and
                            ' user, so it reads back exactly this row. Otherwise every rate starts
                            ' at zero.
                            If IsNumeric(X_RS_Tela.Fields("CD_IMPORTACAO").Value) Then
                                xValorAl_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                xValorDesconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                xValorFrete = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                xValorSeguro = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_REDUCAO", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                Al_PIS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                Al_COFINS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & X_RS_Tela.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                                ' The string "0,00" uses a comma decimal. CDbl reads it in the
                                ' current culture, and the Replace calls in the inserts turn the
                                ' comma into the dot SQL expects.
                                xValorOutras = "0,00"

                            Else
                                xValorAl_ICMS = "0,00"
                                xValorDesconto = "0,00"
                                xValorFrete = "0,00"
                                xValorOutras = "0,00"
                                xValorSeguro = "0,00"
                                Al_PIS = "0"
                                Al_COFINS = "0"

                            End If

                            If X_RS_Tela.Fields("X_SERVICO").Value = False Then
                                ' When the tax grid returns data, it wins over the staged rates.
                                ' Its CME is used only when CodigoCmeSaida > 0. The reduction
                                ' comes from the grid when positive and otherwise from
                                ' Validar_Reducao. Margin, ICMS and ICMS-ST are always taken from
                                ' the grid. PIS and COFINS are replaced only when the grid value
                                ' is positive, so a grid PIS of 0 keeps the staged PIS.
                                If Not IsNothing(retornoClassificacaoTributaria) Then
                                    If retornoClassificacaoTributaria.CodigoCmeSaida > 0 Then
                                        X_CD_CME_Pedidos = retornoClassificacaoTributaria.CodigoCmeSaida
                                        xDS_CME = retornoClassificacaoTributaria.DescricaoCmeSaida
                                    End If

                                    xValorSeguro = If(retornoClassificacaoTributaria.PercentualReducaoIcms > 0, retornoClassificacaoTributaria.PercentualReducaoIcms, Funcoes.Validar_Reducao(Me, X_RS_Tela.Fields("CD_MATERIAL").Value(), xValorSeguro))
                                    xValorFrete = retornoClassificacaoTributaria.MargemSituacaoTributaria
                                    xValorAl_ICMS = retornoClassificacaoTributaria.AliquotaIcms
                                    xValorDesconto = retornoClassificacaoTributaria.AliquotaIcmsSubstituto

                                    If retornoClassificacaoTributaria.AliquotaPis > 0 Then Al_PIS = retornoClassificacaoTributaria.AliquotaPis
                                    If retornoClassificacaoTributaria.AliquotaCofins > 0 Then Al_COFINS = retornoClassificacaoTributaria.AliquotaCofins
                                Else
                                    ' [ inicio 39883 - 29.08.20]
                                    ' - se o método não encontrar uma tabela de preço relacionada Valida se deve ou não zerar a alíquota baseado em uma configuração
                                    xValorSeguro = Funcoes.Validar_Reducao(Me, X_RS_Tela.Fields("CD_MATERIAL").Value(), xValorSeguro)
                                    ' [ fim 39883 ]
                                End If
                            End If

                            ' A CME still not numeric is looked up in the material's registration,
                            ' choosing the _DUF or _FUF columns by comparing client and company
                            ' UF. A NULL column leaves the code empty, which leads to the abort
                            ' just below.
                            If Not IsNumeric(X_CD_CME_Pedidos) Then
                                If X_RS1.State = 1 Then X_RS1.Close()
                                sSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & X_RS_Tela.Fields("CD_MATERIAL").Value & ")"
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_RS1, sSQL)
                                sSQL = String.Empty
                                If X_UF_Empresa = X_UF_Principal Then
                                    If Not IsDBNull(X_RS1.Fields("CD_CME_DUF").Value) Then
                                        X_CD_CME_Pedidos = X_RS1.Fields("CD_CME_DUF").Value
                                    Else
                                        X_CD_CME_Pedidos = ""
                                    End If
                                    If Not IsDBNull(X_RS1.Fields("DS_CME_DUF").Value) Then
                                        xDS_CME = X_RS1.Fields("DS_CME_DUF").Value
                                    Else
                                        xDS_CME = ""
                                    End If
                                Else
                                    If Not IsDBNull(X_RS1.Fields("CD_CME_FUF").Value) Then
                                        X_CD_CME_Pedidos = X_RS1.Fields("CD_CME_FUF").Value
                                    Else
                                        X_CD_CME_Pedidos = ""
                                    End If
                                    If Not IsDBNull(X_RS1.Fields("DS_CME_FUF").Value) Then
                                        xDS_CME = X_RS1.Fields("DS_CME_FUF").Value
                                    Else
                                        xDS_CME = ""
                                    End If
                                End If
                                X_RS1.Close()
                            End If
                            ' Without a CME the invoice item cannot be written. The new invoice
                            ' number goes to Excluir_Registros_Importacao before the message and
                            ' the exit.
                            If Not IsNumeric(X_CD_CME_Pedidos) Then
                                Call Procedures.Excluir_Registros_Importacao(0, Num_Fatura)
                                MsgBox("Natureza do Estoque do Produto: " & X_RS_Tela.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbCrLf &
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                X_RS_Tela.Close()
                                X_RS_Tela = Nothing
                                Exit Sub
                            End If
                        End If

                        ' For a service the CME is searched first in TBL_MATERIAIS_CME_EMPRESA for
                        ' the current company. Only a 0 result falls back to the material's _DUF
                        ' or _FUF column. The description is then read from TBL_CME for the chosen
                        ' code.
                        If Not Ja_Feito AndAlso X_RS_Tela.Fields("X_SERVICO").Value = True Then
                            If X_RS1.State = 1 Then X_RS1.Close()
                            sSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & X_RS_Tela.Fields("CD_MATERIAL").Value & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_RS1, sSQL)
                            sSQL = String.Empty
                            If X_UF_Empresa = X_UF_Principal Then
                                X_CD_CME_Pedidos = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {0} AND CD_EMPRESA = {1}", X_RS_Tela.Fields("CD_MATERIAL").Value, Codigo_Empresa))

                                If X_CD_CME_Pedidos = 0 Then
                                    If Not IsDBNull(X_RS1.Fields("CD_CME_DUF").Value) Then
                                        X_CD_CME_Pedidos = X_RS1.Fields("CD_CME_DUF").Value
                                    Else
                                        X_CD_CME_Pedidos = ""
                                    End If
                                End If
                            Else
                                X_CD_CME_Pedidos = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {0} AND CD_EMPRESA = {1}", X_RS_Tela.Fields("CD_MATERIAL").Value, Codigo_Empresa))

                                If X_CD_CME_Pedidos = 0 Then
                                    If Not IsDBNull(X_RS1.Fields("CD_CME_FUF").Value) Then
                                        X_CD_CME_Pedidos = X_RS1.Fields("CD_CME_FUF").Value
                                    Else
                                        X_CD_CME_Pedidos = ""
                                    End If
                                End If
                            End If
                            X_RS1.Close()

                            xDS_CME = retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {X_CD_CME_Pedidos}", "")

                            ' A service without a numeric CME aborts the same way as an item, and
                            ' this path also closes the loading indicator.
                            If Not IsNumeric(X_CD_CME_Pedidos) Then
                                Call Procedures.Excluir_Registros_Importacao(0, Num_Fatura)
                                MsgBox("Natureza do Estoque do Serviço: " & X_RS_Tela.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf &
                                       "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                X_RS_Tela.Close()
                                X_RS_Tela = Nothing
                                Procedures.Loading_Fim()
                                Exit Sub
                            End If
                        End If

                        If X_RS_Tela.Fields("X_SERVICO").Value = False Then
                            ' The tax classification is looked up by the chosen CME. The ?.
                            ' operator passes Nothing to FormatarTexto when no classification
                            ' exists.
                            Dim classificacaoTributaria As Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria = ObterClassificacaoTributaria(X_CD_CME_Pedidos)

                            ' Each insert takes exactly one staged row, filtered by user and the
                            ' row's CD_ITEM, and numbers it X_Item_Num on the invoice. The rates
                            ' resolved above are written as literals; the other values come from
                            ' the staged row. The INNER JOIN drops a row whose material is missing
                            ' from TBL_MATERIAIS. The LEFT JOIN to TBL_MATERIAIS_FORNECEDOR keeps
                            ' the row even when the client has no supplier-code entry.
                            Select Case X_Metodo
                                ' Method "0" copies unit price, total and discount unchanged from
                                ' staging. The additional NF-e text is staged DS_OBS, a space,
                                ' staged DS_OBSNF, and the MODELO/COMANDO suffixes when present.
                                Case Is = "0"
                                    ConexaoBd.CnBanco.Execute(
                                        $"INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                        "(CD_LANCAMENTO,          CD_ITEM,     CD_VENDEDOR,                          CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,          CD_VENDEDOR_INDICADOR,                                                                                  CD_ENTIDADE_VENDA_ORDEM,                          CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, NR_QUANTIDADE_ENTREGUE,     AL_ICMS,                                    AL_PIS,                                      AL_COFINS,                                     Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 AL_ICMS_ANTIGA,                          PR_REDUCAO,                          PR_REDUCAO_ST,                          AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO,                          DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, DT_FIM_PROMOCAO, DS_INFO_ADICIONAL_NFE, " &
                                        "DT_ATUALIZACAO, NR_FICHA_IMPORTACAO, DS_DESCONTO_CASCATA, VL_TOTAL_MOEDA, VL_UNITARIO_MOEDA, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, VL_CUSTO_MEDIO,                               AL_FCP, AL_FCP_ST,                          NR_COMPRIMENTO,                          NR_ALTURA,                          NR_INDICE_PESO,                          NR_ESPESSURA,                          NR_LARGURA,                          NR_QUANTIDADE_METRAGEM,                          NR_CORTE,                          NR_DENSIDADE,                          AL_CBS,                          AL_IBS_ESTADUAL,                          AL_IBS_MUNICIPAL,                          AL_IMPOSTO_SELETIVO,                          AL_REDUCAO_IBS_ESTADUAL,                          AL_REDUCAO_IBS_MUNICIPAL,                          AL_REDUCAO_CBS,                          VL_BASE_CBS,                          VL_BASE_IBS_ESTADUAL,                          VL_BASE_IBS_MUNICIPAL,                          VL_BASE_IMPOSTO_SELETIVO,                          VL_CBS,                          VL_IBS_ESTADUAL,                          VL_IBS_MUNICIPAL,                          VL_IMPOSTO_SELETIVO,                                            CD_CST_IBS_CBS,                                     CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,                          VL_DESCONTO_RATEADO)" &
                                        "SELECT                                   " & Num_Fatura & ", " & X_Item_Num & ", CD_VENDEDOR, TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_CD_CME_Pedidos & ", '" & Replace(xDS_CME, "'", "''") & "', " & IIf(IsNumeric(txt_Vendedor_Indicador_Venda.Text), txt_Vendedor_Indicador_Venda.Text, "NULL") &
                                        $", CD_ENTIDADE_VENDA_ORDEM, TMP_IMPORTAR_LANCAMENTOS.CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, " &
                                        $"         NR_QUANTIDADE, " & Replace(CDbl(xValorAl_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(xValorDesconto), ",", ".") & ", " & Replace(CDbl(xValorFrete), ",", ".") & $", AL_ICMS_ANTIGA, {xValorSeguro.Replace(",", ".")}, TMP_IMPORTAR_LANCAMENTOS.PR_REDUCAO_ST, TMP_IMPORTAR_LANCAMENTOS.AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO,      " &
                                        $"PR_DESCONTO, TMP_IMPORTAR_LANCAMENTOS.DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, DT_FIM_PROMOCAO, (ISNULL(TMP_IMPORTAR_LANCAMENTOS.DS_OBS, '') + ' ' + ISNULL(TMP_IMPORTAR_LANCAMENTOS.DS_OBSNF, '')) + CASE WHEN DS_MODELO IS NULL THEN '' ELSE ' MODELO: ' + ISNULL(DS_MODELO,'')  END + CASE WHEN DS_COMANDO IS NULL THEN '' ELSE ' COMANDO: ' + ISNULL(DS_COMANDO,'') END," & $"GETDATE(),      NR_FCI,              DS_DESCONTO_CASCATA, VL_TOTAL_MOEDA, VL_UNITARIO_MOEDA, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, {nCustoMedioEntrada.ToString().Replace(",", ".")}, AL_FCP, AL_FCP_ST" &
                                        $", TMP_IMPORTAR_LANCAMENTOS.NR_COMPRIMENTO, TMP_IMPORTAR_LANCAMENTOS.NR_ALTURA, TMP_IMPORTAR_LANCAMENTOS.NR_INDICE_PESO, TMP_IMPORTAR_LANCAMENTOS.NR_ESPESSURA, TMP_IMPORTAR_LANCAMENTOS.NR_LARGURA, TMP_IMPORTAR_LANCAMENTOS.NR_QUANTIDADE_METRAGEM, TMP_IMPORTAR_LANCAMENTOS.NR_CORTE, TMP_IMPORTAR_LANCAMENTOS.NR_DENSIDADE, TMP_IMPORTAR_LANCAMENTOS.AL_CBS, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.VL_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_IMPOSTO_SELETIVO" &
                                        $", {FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs)}," &
                                        $" {FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria)}," &
                                        $" TMP_IMPORTAR_LANCAMENTOS.VL_DESCONTO_RATEADO " &
                                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                        "INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL " &
                                        $"LEFT JOIN TBL_MATERIAIS_FORNECEDOR ON TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL AND TBL_MATERIAIS_FORNECEDOR.CD_FORNECEDOR = {LiteralCodigoSql(txt_Cliente.Text)} AND TBL_MATERIAIS_FORNECEDOR.X_UTILIZA_CODIGO_PRODUTO = 1 " &
                                        "WHERE TMP_IMPORTAR_LANCAMENTOS.CD_USUARIO = " & Codigo_Usuario & " AND TMP_IMPORTAR_LANCAMENTOS.CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value
                                    )

                                ' Method "1" builds the discount into the unit price. Without a
                                ' discount cascade the price is VL_UNITARIO minus PR_DESCONTO
                                ' percent: 100 with 10 becomes 90. With a cascade it is (VL_TOTAL
                                ' − VL_DESCONTO)/NR_QUANTIDADE: (300 − 30)/3 = 90. The total
                                ' becomes VL_TOTAL − VL_DESCONTO, and the original discount moves
                                ' to the _PEDIDO columns. IPI, packaging, name and observations
                                ' come from TBL_MATERIAIS.
                                Case Is = "1"
                                    ConexaoBd.CnBanco.Execute(
                                        $"INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                        "(CD_LANCAMENTO,          CD_ITEM,     CD_VENDEDOR,                          CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,          CD_VENDEDOR_INDICADOR,                                                                                  CD_ENTIDADE_VENDA_ORDEM,                          CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, NR_QUANTIDADE_ENTREGUE,     AL_ICMS,                                        AL_PIS,                                   AL_COFINS,                                Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 AL_ICMS_ANTIGA,                  PR_REDUCAO,                          PR_REDUCAO_ST,  NR_ITEM_ORDEM_COMPRA , DS_PEDIDO_COMPRA_NFE,               AL_IPI, VL_UNITARIO,                                                                                                                                  VL_TOTAL,                PR_DESCONTO_PEDIDO,VL_DESCONTO_ITEM_PEDIDO," &
                                        "              DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_INFO_ADICIONAL_NFE, " &
                                        "DT_ATUALIZACAO, NR_FICHA_IMPORTACAO, DS_DESCONTO_CASCATA, VL_TOTAL_MOEDA, VL_UNITARIO_MOEDA, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, VL_CUSTO_MEDIO,                               AL_FCP, AL_FCP_ST,                          NR_COMPRIMENTO,                          NR_ALTURA,                          NR_INDICE_PESO,                          NR_ESPESSURA,                          NR_LARGURA,                          NR_QUANTIDADE_METRAGEM,                          NR_CORTE,                          NR_DENSIDADE,                          AL_CBS,                          AL_IBS_ESTADUAL,                          AL_IBS_MUNICIPAL,                          AL_IMPOSTO_SELETIVO,                          AL_REDUCAO_IBS_ESTADUAL,                          AL_REDUCAO_IBS_MUNICIPAL,                          AL_REDUCAO_CBS,                          VL_BASE_CBS,                          VL_BASE_IBS_ESTADUAL,                          VL_BASE_IBS_MUNICIPAL,                          VL_BASE_IMPOSTO_SELETIVO,                          VL_CBS,                          VL_IBS_ESTADUAL,                          VL_IBS_MUNICIPAL,                          VL_IMPOSTO_SELETIVO,                                            CD_CST_IBS_CBS,                                     CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, VL_DESCONTO_RATEADO)" &
                                        "SELECT                                   " & Num_Fatura & ", " & X_Item_Num & ", CD_VENDEDOR, TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_CD_CME_Pedidos & ", '" & Replace(xDS_CME, "'", "''") & "', " & IIf(IsNumeric(txt_Vendedor_Indicador_Venda.Text), txt_Vendedor_Indicador_Venda.Text, "NULL") &
                                        $", CD_ENTIDADE_VENDA_ORDEM, TBL_MATERIAIS.CD_TIPO_EMBALAGEM, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, " &
                                        $"         NR_QUANTIDADE, " & Replace(CDbl(xValorAl_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(xValorDesconto), ",", ".") & ", " & Replace(CDbl(xValorFrete), ",", ".") & $", AL_ICMS_ANTIGA, {xValorSeguro.Replace(",", ".")}, TMP_IMPORTAR_LANCAMENTOS.PR_REDUCAO_ST, NR_ITEM_ORDEM_COMPRA , DS_PEDIDO_COMPRA_NFE, TBL_MATERIAIS.AL_IPI, CASE WHEN DS_DESCONTO_CASCATA IS NULL THEN VL_UNITARIO - ((PR_DESCONTO / 100) * VL_UNITARIO) ELSE (VL_TOTAL - VL_DESCONTO)/NR_QUANTIDADE END, (VL_TOTAL - VL_DESCONTO),PR_DESCONTO, " &
                                        $"      VL_DESCONTO,             TBL_MATERIAIS.DS_MATERIAL, DS_UNIDADE, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, ISNULL(TBL_MATERIAIS.DS_OBS, '') + ISNULL(TBL_MATERIAIS.DS_OBSNF, '') + CASE WHEN DS_MODELO IS NULL THEN '' ELSE ' MODELO: ' + ISNULL(DS_MODELO,'')  END + CASE WHEN DS_COMANDO IS NULL THEN '' ELSE ' COMANDO: ' + ISNULL(DS_COMANDO,'') END,GETDATE(),      NR_FCI,              DS_DESCONTO_CASCATA, VL_TOTAL_MOEDA, VL_UNITARIO_MOEDA, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, {nCustoMedioEntrada.ToString().Replace(",", ".")}, AL_FCP, AL_FCP_ST" &
                                        $", TMP_IMPORTAR_LANCAMENTOS.NR_COMPRIMENTO, TMP_IMPORTAR_LANCAMENTOS.NR_ALTURA, TMP_IMPORTAR_LANCAMENTOS.NR_INDICE_PESO, TMP_IMPORTAR_LANCAMENTOS.NR_ESPESSURA, TMP_IMPORTAR_LANCAMENTOS.NR_LARGURA, TMP_IMPORTAR_LANCAMENTOS.NR_QUANTIDADE_METRAGEM, TMP_IMPORTAR_LANCAMENTOS.NR_CORTE, TMP_IMPORTAR_LANCAMENTOS.NR_DENSIDADE, TMP_IMPORTAR_LANCAMENTOS.AL_CBS, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.VL_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_IMPOSTO_SELETIVO" &
                                        $", {FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs)}," &
                                        $" {FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria)}," &
                                        $" TMP_IMPORTAR_LANCAMENTOS.VL_DESCONTO_RATEADO " &
                                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                        "INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL " &
                                        $"LEFT JOIN TBL_MATERIAIS_FORNECEDOR ON TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL AND TBL_MATERIAIS_FORNECEDOR.CD_FORNECEDOR = {LiteralCodigoSql(txt_Cliente.Text)} AND TBL_MATERIAIS_FORNECEDOR.X_UTILIZA_CODIGO_PRODUTO = 1 " &
                                        "WHERE TMP_IMPORTAR_LANCAMENTOS.CD_USUARIO = " & Codigo_Usuario & " AND TMP_IMPORTAR_LANCAMENTOS.CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value
                                    )
                            End Select

                            Procedures.GravarMD5($"CD_LANCAMENTO = {Num_Fatura} AND CD_ITEM = {X_Item_Num}", "TBL_NOTAS_FATURAMENTO_ITENS")

                            ' Serial numbers are copied from the order's serial table. The order
                            ' item is matched by CD_ITEM_PEDIDO = X_Item_Num, the invoice sequence
                            ' number just assigned, and CD_ITEM_NF receives the same number.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE " &
                                       "(CD_LANCAMENTO,      CD_ITEM,     CD_ITEM_NF,      CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_VENDA)" &
                                       "SELECT                                                 " & Num_Fatura & ", CD_ITEM, " & X_Item_Num & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_PEDIDO " &
                                       "FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE " &
                                       "WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM_PEDIDO = " & X_Item_Num)

                            '*****************************************
                            'MONTA BASES E VALORES DE IMPOSTOS
                            '*****************************************
                            Call Funcoes.Regra_Calculo_Impostos(Me, Num_Fatura, X_Item_Num, 1)

                            'REGRA OBS.NF COMPLEMENTAR
                            If X_Regra_OBS_Gerar_NF Then
                                ' The complementary observation is appended only when the rule
                                ' returns text that is not already part of the staged DS_OBS. A
                                ' NULL DS_INFO_ADICIONAL_NFE receives the text alone; otherwise
                                ' the text is appended after a space. The row's hash is then
                                ' recorded again because the row changed.
                                X_Obs_NF = Funcoes.Get_Regra_OBS_NF_Item(Num_Fatura, X_Item_Num, "", 1)
                                If Trim(X_Obs_NF) <> "" Then
                                    If X_RS_Tela.Fields("DS_OBS").Value.ToString.IndexOf(X_Obs_NF) < 0 Then
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = CASE WHEN DS_INFO_ADICIONAL_NFE IS NULL THEN '" & Replace(X_Obs_NF, "'", "''") & "' ELSE DS_INFO_ADICIONAL_NFE + ' " & Replace(X_Obs_NF, "'", "''") & "' END WHERE CD_LANCAMENTO = " & Num_Fatura & " AND CD_ITEM = " & X_Item_Num)
                                        Procedures.GravarMD5($"CD_LANCAMENTO = {Num_Fatura} AND CD_ITEM = {X_Item_Num}", "TBL_NOTAS_FATURAMENTO_ITENS")
                                    End If
                                End If
                            End If

                            ' With X_Gerar_Saldo_Integral set, each invoice item is linked back to
                            ' its order item. CD_IMPORTACAO is the order, CD_ITEM_CADASTRO the
                            ' original item, and the full staged quantity is recorded as invoiced.
                            ' The staged row is selected by CD_ITEM = X_Item_Num.
                            If X_Gerar_Saldo_Integral Then

                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_FATURAMENTO " &
                                           "(CD_PEDIDO,     CD_ITEM,              CD_ITEM_NF,  CD_MATERIAL,     CD_LANCAMENTO_FATURAMENTO, NR_QUANTIDADE_FATURADA)" &
                                           "SELECT                                         CD_IMPORTACAO, CD_ITEM_CADASTRO, " & X_Item_Num & ", CD_MATERIAL, " & Num_Fatura & ",        NR_QUANTIDADE " &
                                           "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                           "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & X_Item_Num)

                            End If

                            Call Procedures.Lei_Transparencia_Itens(Me, "", Num_Fatura, X_Item_Num)

                            ' The item counter advances only after a material row is processed.
                            ' Services use their own counter.
                            X_Item_Num = X_Item_Num + 1

                        Else

                            ' Services use the seller from txt_Vendedor and take VL_TOTAL as the
                            ' ISS base. A zero AL_CSLL is replaced by xValorOutras. Every
                            ' assignment of xValorOutras in this method is 0, so in practice the
                            ' result is 0.
                            If Not Ja_Feito Then
                                'Grava Itens na Nota
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                       "(CD_LANCAMENTO,          CD_ITEM,                 CD_VENDEDOR,              CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,          CD_VENDEDOR_INDICADOR,                                                                                  NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_BASE_ISS, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL,                                                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, PR_COMISSAO, CD_OBRA, VL_DESCONTO_RATEADO)" &
                                       "SELECT                                      " & Num_Fatura & ", " & X_Item_Servico & ", " & LiteralCodigoSql(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_CD_CME_Pedidos & ", '" & Replace(xDS_CME, "'", "''") & "', " & IIf(IsNumeric(txt_Vendedor_Indicador_Venda.Text), txt_Vendedor_Indicador_Venda.Text, "NULL") & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, " &
                                       "     VL_DESCONTO,      VL_TOTAL,    AL_ISS, AL_IRRF, AL_INSS, IIF(AL_CSLL = 0, " & Replace(CDbl(xValorOutras), ",", ".") & ", AL_CSLL) , DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE(),      PR_COMISSAO, CD_OBRA, VL_DESCONTO_RATEADO " &
                                       "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                       "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & X_RS_Tela.Fields("CD_ITEM").Value & "")

                                Call Procedures.Lei_Transparencia_Servicos(Me, "", Num_Fatura, X_Item_Servico)
                                X_Item_Servico = X_Item_Servico + 1
                            End If

                        End If

                        '' adiciona a observação do material na lista
                        '' estas observações podem ser exportadas para o detalhamento da nota
                        '' a pedido do cliente
                        If retornoClassificacaoTributaria IsNot Nothing AndAlso
                            retornoClassificacaoTributaria.Observacoes IsNot Nothing AndAlso
                            Not observacao.Contains(retornoClassificacaoTributaria.Observacoes) Then
                            ' Grid observations are joined with a leading space and repeats are
                            ' skipped. For example, "A" then "B" then "A" gives " A B".
                            observacao = $"{observacao} {retornoClassificacaoTributaria.Observacoes}"
                        End If

                        If IsNumeric(X_RS_Tela.Fields("CD_IMPORTACAO").Value()) Then
                            ' The order-level block runs when CD_IMPORTACAO differs from X_Holder.
                            ' Both staging inserts use only this order's code, so after the first
                            ' row it matches and the block runs once.
                            If X_Holder <> X_RS_Tela.Fields("CD_IMPORTACAO").Value.ToString Then
                                X_Holder = X_RS_Tela.Fields("CD_IMPORTACAO").Value
                                ' At least one global status marked as finalization must exist.
                                ' Busca_Campo_Tabela takes one CD_STATUS from those rows, and it
                                ' becomes the order's status.
                                If Funcoes.Busca_Count("TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1") <= 0 Then
                                    Call Procedures.Excluir_Registros_Importacao(0, Num_Fatura)
                                    MsgBox("Nenhum Status de de Finalização Configurado!" & vbCrLf &
                                           "Verifique o Cadastro de Status Global.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                Else
                                    Dim X_Status As String
                                    X_Status = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1")
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & X_Status & " WHERE CD_PEDIDO = " & X_Holder)
                                End If

                                'ATUALIZA OS CAMPOS 'VL_DESCONTO' E 'VL_FRETE' NO CABEÇALHO DE NOTAS_FATURAMENTO
                                If CDbl(txt_VlDesconto.Text) > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Num_Fatura)
                                ' Discount, freight, FOB freight and other values are added to the
                                ' header only when positive. The volume count replaces
                                ' NR_QUANTIDADE instead of adding to it. CDbl needs each text box
                                ' to hold a number; an empty box raises an error, which is handled
                                ' by the Catch at the end.
                                If CDbl(txt_VlFrete.Text) > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = VL_FRETE + " & Replace(CDbl(txt_VlFrete.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Num_Fatura)
                                If CDbl(txtValorFreteFOB.Text) > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE_FOB = VL_FRETE_FOB + " & Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Num_Fatura)
                                If CDbl(txt_VlOutras.Text) > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(txt_VlOutras.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Num_Fatura)
                                If CDbl(txt_NrVolumes.Text) > 0 Then ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_QUANTIDADE = " & Replace(CDbl(txt_NrVolumes.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & Num_Fatura)

                                ' Carteira, payment method and seller are added to the note as
                                ' "Label: value " pieces, each according to its X_OBS_
                                ' configuration flag.
                                Dim observacaoNota As String = ""

                                If X_OBS_Carteira_NF Then
                                    observacaoNota += $"Carteira: {lbl_Carteira.Text} "
                                End If

                                If X_OBS_FrPagto_NF Then
                                    observacaoNota += $"Forma de Pagamento: {lbl_FrPagto.Text} "
                                End If

                                If X_OBS_Vendedor_NF Then
                                    observacaoNota += $"Vendedor: {lbl_Vendedor.Text} "
                                End If

                                If Trim(observacaoNota) <> "" Then
                                    ' COL_LENGTH gives the size of DS_OBS. The accent-stripped
                                    ' note is written only when it fits alone (empty header) or
                                    ' together with the existing text. With a size of 1500, 1480
                                    ' existing characters and a 30-character note, nothing is
                                    ' written.
                                    Dim tamanhoColunaObservacao = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)("SELECT COL_LENGTH('TBL_NOTAS_FATURAMENTO', 'DS_OBS')")
                                    Dim observacaoNotaAnterior = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {Num_Fatura}")

                                    If observacaoNotaAnterior Is Nothing AndAlso tamanhoColunaObservacao >= Len(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(observacaoNota)) Then
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = iif(DS_OBS IS NULL,' ', DS_OBS) + ' " & Replace(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(observacaoNota), "'", "''") & " ' WHERE CD_LANCAMENTO = " & Num_Fatura)

                                    ElseIf observacaoNotaAnterior IsNot Nothing AndAlso tamanhoColunaObservacao >= Len(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(observacaoNota)) + Len(observacaoNotaAnterior) Then

                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = iif(DS_OBS IS NULL,' ', DS_OBS) + ' " & Replace(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(observacaoNota), "'", "''") & " ' WHERE CD_LANCAMENTO = " & Num_Fatura)

                                    End If
                                End If

                                ' The existing observation is cut so " Pedido Nr" plus the code
                                ' fits within 1500. For code 123 the suffix " Pedido Nr 123" has
                                ' 14 characters, so SUBSTRING gets a length of 1486.
                                If X_Exportar_Cod_Pedido_OBS_NF Then
                                    Dim script As StringBuilder = New StringBuilder()
                                    script.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO")
                                    script.AppendLine($"   SET DS_OBS = iif(DS_OBS IS NULL,' ', SUBSTRING(DS_OBS, 0, 1500 - {(" Pedido Nr " & lbl_Cod.Text).Length})) + ' Pedido Nr {lbl_Cod.Text}'")
                                    script.AppendLine($" WHERE CD_LANCAMENTO = {Num_Fatura}")
                                    ConexaoBd.CnBanco.Execute(script.ToString())
                                End If

                            End If
                        End If
                        X_RS_Tela.MoveNext()
                    Loop

                    ' After the loop, the accent-stripped grid observations replace the header
                    ' observation only when the accumulated text contains the header's current
                    ' DS_OBS.
                    If observacao.Contains(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {Num_Fatura}")) Then
                        _repositorioFaturamento.AtualizarObservacaoNota(Mivorio.Empresarial.Utilitarios.UtilitarioTexto.RemoverAcentos(observacao), Num_Fatura)
                    End If

                End If


                X_RS_Tela.Close()
                X_RS_Tela = Nothing
                X_RS1 = Nothing

                ' The header hash is recorded after all header updates made in the loop.
                Procedures.GravarMD5($"CD_LANCAMENTO = {Num_Fatura}", "TBL_NOTAS_FATURAMENTO")

                ' X_Holder is numeric only if the loop handled a row with a numeric order code. It
                ' is then the order whose commission rows are copied.
                If IsNumeric(X_Holder) Then

                    '*****************************************
                    'GERAR COMISSAO
                    '*****************************************
                    If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & X_Holder) > 0 Then
                        Dim X_RS2 As Recordset = New Recordset
                        X_RS2.ActiveConnection = ConexaoBd.CnBanco
                        X_RS2.CursorLocation = CursorLocationEnum.adUseClient
                        sSQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & X_Holder & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_RS2, sSQL)
                        sSQL = String.Empty
                        If X_RS2.RecordCount > 0 Then
                            X_RS2.MoveFirst()
                            Do Until X_RS2.EOF
                                ' One invoice commission row is written per order commission row,
                                ' keeping the order item in CD_ITEM_VENDA and swapping the decimal
                                ' comma in PR_COMISSAO for a dot.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " &
                                           "(    CD_LANCAMENTO,          CD_USUARIO,             CD_USUARIOAT,            CD_ITEM,                          CD_ITEM_VENDA,                      DT_ATUALIZACAO, CD_VENDEDOR,                         PR_COMISSAO)" &
                                           "VALUES                                                (" & Num_Fatura & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_RS2.Fields("CD_ITEM").Value & ", " & X_RS2.Fields("CD_ITEM_PEDIDO").Value & ", GETDATE(), " & X_RS2.Fields("CD_VENDEDOR").Value & ", " & Replace(X_RS2.Fields("PR_COMISSAO").Value, ",", ".") & ")")
                                System.Windows.Forms.Application.DoEvents()
                                X_RS2.MoveNext()
                            Loop
                        End If
                        X_RS2.Close()
                        X_RS2 = Nothing
                    End If

                End If

                '*****************************************
                'COPIAR PAGAMENTOS
                '*****************************************
                Call CopiarPagamentosNotaVendaGerada(Num_Fatura)

            End If
            Call CopiarPagamentosNotaVendaGerada(Num_Fatura)

            ' Closes the loading indicator before the totals procedures run. The status bar
            ' message keeps the user informed while they run.
            Call Procedures.Loading_Fim()

            frm_Principal.st_Status.Text = ("Aguarde... Atualizando Rateios.")
            Application.DoEvents()
            ' Both procedures run only after all items, services and header changes are written,
            ' so they work on the final rows of this invoice.
            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Num_Fatura)
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Num_Fatura)

            ' The tax-rule check, service tax bases and tax-reform header totals all work on the
            ' finished invoice; the reform totals also use the client code.
            Call Funcoes.Verifica_Regra_Impostos(Me, Num_Fatura, 1)

            Call New LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal).GerarBaseCalculoImpostosServicos(Num_Fatura)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", Num_Fatura, txt_Cliente.Text)

            ' X_Holder carries the order code into GerarDefensivosNota, or an empty string when no
            ' order row was handled.
            GerarDefensivosNota(Num_Fatura, X_Holder, False)

            ' In fast invoicing mode the success message is skipped so the flow goes straight to
            ' the invoice screen.
            If Not X_Faturamento_Rapido Then MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads this form so it reflects the order's new status.
            Localizar()

            Dim itens = _repositorioFaturamento.ObterItens(Num_Fatura)
            Dim servicos = _repositorioFaturamento.ObterServicos(Num_Fatura)

            ' A Nothing result from the repository counts as zero, so the screen choice below
            ' never dereferences Nothing.
            Dim qtdItens As Integer = If(itens IsNot Nothing, itens.Count(), 0)
            Dim qtdServicos As Integer = If(servicos IsNot Nothing, servicos.Count(), 0)

            '****************************
            'CHAMA NOTA FISCAL DE SERVIÇOS
            '****************************
            Codigo_Pesquisado = lbl_Cod.Text
            ' Codigo_Pesquisado ends holding the new invoice number, which the invoice form opened
            ' below receives. The locals are cleared after it is handed over.
            Codigo_Pesquisado = Num_Fatura
            Num_Fatura = String.Empty
            X_Holder = String.Empty
            If Codigo_Pesquisado > 0 Then
                If Not X_Faturamento_Rapido Then
                    ' frm_Nome tells the opened invoice form whether it came from a normal or a
                    ' fast generation.
                    frm_Nome = "CHAMOU_CADASTRO"
                Else
                    frm_Nome = "CHAMOU_CADASTRO_RAPIDO"
                End If

                'Repositório só retorna ITENS ou apenas SERVIÇOS. Não pode gerar os dois ao mesmo tempo
                If (qtdServicos > 0) AndAlso (qtdItens = 0) Then

                    ' The NFS-e screen opens only when the invoice has services and no items. The
                    ' default instance is disposed first so the next access creates a fresh form
                    ' that loads Codigo_Pesquisado.
                    If Not frm_Notas_Faturamento_NFSe.IsDisposed Then frm_Notas_Faturamento_NFSe.Dispose()
                    CentraMDIFilho(frm_Principal, frm_Notas_Faturamento_NFSe, 1)

                Else

                    ' Every other case, including item-only and mixed invoices, opens the standard
                    ' invoice screen through Get_Tela_Padrao(2), after disposing any existing
                    ' instance.
                    If Not frm_Notas_Faturamento.IsDisposed Then frm_Notas_Faturamento.Dispose()
                    Get_Tela_Padrao(2)

                End If

            End If

        Catch ex As Exception
            ' Any exception anywhere above lands here and is reported with the method name.
            ' Statements already executed on the connection are not undone here, so the header or
            ' items written before the failure remain.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Produces a numeric SQL literal from user text: the text is trimmed, parsed as Long, and
    ''' written in invariant culture. " 42 " gives "42". Anything unparsable, including empty text
    ''' or "12a", gives "NULL", which matches nothing in an equality WHERE and inserts NULL in a
    ''' column list.
    ''' </summary>
    Private Shared Function LiteralCodigoSql(texto As String) As String
        Dim codigo As Long
        If Long.TryParse(Trim(texto), codigo) Then Return codigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Return "NULL"
    End Function
End Class
