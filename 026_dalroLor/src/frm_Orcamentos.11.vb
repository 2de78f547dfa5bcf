' Converts the budget loaded in frm_Orcamentos into a sales order when btn_Gera_Pedido... is
' clicked. Gera_Pedido first validates the form and refuses budgets that are merged or already
' linked to an order. It copies the budget's product and service rows into the per-user staging
' table TMP_IMPORTAR_LANCAMENTOS, inserts the TBL_PEDIDOS header from TBL_ORCAMENTOS, and then
' walks the staged rows to write order items, serial numbers and services with their stock nature
' and tax rates. State is shared through the Variaveis module, frm_Principal's status bar and
' ErrorProvider, and ADO commands on ConexaoBd.CnBanco. At the end it recalculates the order's
' totals, reloads the budget and opens the configured order screen on the new order.
#Region "Imports"

Imports ADODB
Imports System.Data.OleDb
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento

#End Region

Partial Public Class frm_Orcamentos
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Runs the whole budget-to-order conversion in one pass on the UI thread. Each
  ''' Application.DoEvents call after a status-bar message lets that text repaint before the next
  ''' database step. Each failed check exits early. Failures found after the header insert delete
  ''' the generated order's rows before leaving.
  ''' </summary>
  Private Sub Gera_Pedido() Handles btn_Gerar_Pedido.Click

    ' Every step below shares this single Try, so an exception at any point jumps straight to the
    ' Catch at the end and skips all remaining steps.
    Try

      ' These tax working values are Strings initialised from the integer 0, so they start as "0".
      ' Later they receive numbers or comma-decimal text such as "0,00", and CDbl plus Replace
      ' turn them into SQL literals.
      Dim Str_FCP_ST As String = 0
      Dim Str_ICMS_ST As String = 0
      Dim Str_Margem_ST As String = 0
      Dim Str_Redução_ICMS As String = 0
      Dim Str_UF_Cliente As String = ""
      Dim Str_UF_Empresa As String = ""
      Dim Str_Estoque As String = ""
      ' Set only when the budget has both products and services and the user answers Yes. It makes
      ' the main loop skip inserting service rows, so that Gera_Pedidos_Servicos can create them
      ' as a separate launch.
      Dim Bln_Gera_Lancamentos_Separados_Produto_Servico As Boolean = False
      ' Holds the SQL text placed in CD_TIPO_PEDIDO. It stays the literal NULL unless
      ' ValidarTipoDocumento returns a positive value, in which case it takes
      ' Variaveis.Codigo_Pesquisado; for example, 4 is sent as the literal 4.
      Dim Str_Tipo_Pedido As String = "NULL"

      'VALIDAÇÕES INICIAIS
      If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

      ' A merged budget is refused here, before anything is read from or written to the order
      ' tables.
      If IsLancamentoMesclado() Then

        MsgBox("Orçamento Mesclado. Impossível Gerar Pedido.", vbInformation + vbOKOnly, My.Application.Info.Title)

        Exit Sub

      End If

      ' When btn_Editar is disabled, the form's data is first written with Gravar(0) and the
      ' budget is reloaded through Localizar by its code. The steps below read the budget from the
      ' database rather than from the controls, so this save must come first.
      If btn_Editar.Enabled = False Then

        Gravar(0)

        Codigo_Pesquisado = lbl_Cod.Text

        Localizar()

      End If

      ' Both checks only mark the control on the main form's ErrorProvider. The decision to stop
      ' is made by Verifica_ErrorProvider just below, which looks at the marks set on this form.
      If Not IsNumeric(txt_Vendedor.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Pedido o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      If Not IsNumeric(txt_Cliente.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Pedido o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

      ' Any marked field stops the process and moves focus to the first marked control through
      ' Seta_Foco_Erro.
      If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)

        Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

        Exit Sub

      End If

      ' The status-permission check runs only when a numeric status is present, so a blank status
      ' skips it. The looked-up X_PERMITIR_GERAR_PEDIDO value is compared with False, and a false
      ' value blocks the order.
      If IsNumeric(txt_Status_Situacao.Text) Then

        frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permiter Gerar Orçamento."

        Application.DoEvents()

        If Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_GERAR_PEDIDO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "") = False Then

          MsgBox("Situação do Lançamento não Permite Gerar Pedido!", vbExclamation + vbOKOnly, My.Application.Info.Title)

          Exit Sub

        End If

      End If

      ' The client's UF is taken as the last two characters of the client label; for example,
      ' "CLIENTE TESTE - SP" gives "SP". It is compared with the company UF shown on the main
      ' form's status bar to choose between the _DUF and _FUF stock-nature columns of a material.
      Str_UF_Cliente = Strings.Right(lbl_Cliente.Text, 2)
      Str_UF_Empresa = frm_Principal.st_UF.Text

      Dim Str_Descricao_Estoque As String = ""

      Dim X_Achou_Itens As Boolean = False
      Dim X_Achou_Servicos As Boolean = False

      frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Pedido Vinculado com o Orçamento Atual."

      Application.DoEvents()

      ' A numeric CD_PEDIDO found for this budget means an order already exists. This path
      ' therefore never creates a second order for the same budget.
      Dim Str_Codigo_Pedido As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PEDIDO", "TBL_PEDIDOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")

      If IsNumeric(Str_Codigo_Pedido) Then

        MsgBox("Orçamento já Vinculado ao Pedido de Venda Nr: " & Str_Codigo_Pedido, vbExclamation + vbOKOnly, My.Application.Info.Title)

        Procedures.Loading_Fim(False)

        Exit Sub

      End If

      ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels the generation.
      If MsgBox("Confirma Gerar Pedido do Orçamento Nr: " & lbl_Cod.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo + vbOKOnly, My.Application.Info.Title) = vbNo Then

        Procedures.Loading_Fim(False)

        Exit Sub

      End If

      frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
      Application.DoEvents()

      ' Staging rows are scoped by CD_USUARIO. Clearing this user's rows first means the count and
      ' the loop below see only the rows copied from this budget.
      ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

      ' ValidarTipoDocumento steers the order type. A return of 0 stops with the select-type
      ' message, a positive value means its code is read back from Variaveis.Codigo_Pesquisado,
      ' and a negative value leaves Str_Tipo_Pedido as NULL.
      Dim X_Validacao_Tipo_Documento As Integer = ValidarTipoDocumento()

      If X_Validacao_Tipo_Documento = 0 Then

        MsgBox("Selecione um tipo de pedido para seguir.", vbOKOnly + vbExclamation, My.Application.Info.Title)

        Procedures.Loading_Fim(False)

        Exit Sub

      ElseIf X_Validacao_Tipo_Documento > 0 Then

        ' The chosen type code is kept as text, because it is spliced directly into the header
        ' INSERT below.
        Str_Tipo_Pedido = Variaveis.Codigo_Pesquisado

      End If

      frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens."

      Application.DoEvents()

      ' Busca_Count on the budget's item table decides whether products exist. X_Achou_Itens
      ' records the answer for the separate-launch question asked later.
      If Funcoes.Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Cod.Text) > 0 Then

        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

        Application.DoEvents()

        X_Achou_Itens = True

        ' Product rows are staged from the SEL_ORCAMENTOS_ITENS view with CD_LANCAMENTO set to the
        ' budget code, and the budget's CD_ORCAMENTO also stored in CD_IMPORTACAO. The loop later
        ' reads each row's CME, ICMS and other values back from this staged copy rather than from
        ' the budget tables.
        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "(CD_LANCAMENTO,       " &
                         "CD_ITEM, " &
                         "CD_MATERIAL,     " &
                         "CD_USUARIO,         " &
                         "CD_CME, " &
                         "DS_CME, " &
                         "PR_COMISSAO, " &
                         "NR_QUANTIDADE, " &
                         "VL_UNITARIO, " &
                         "VL_TOTAL, " &
                         "DS_MATERIAL, " &
                         "DS_UNIDADE, " &
                         "VL_DESCONTO, " &
                         "PR_DESCONTO, " &
                         "CD_IMPORTACAO, " &
                         "AL_ICMS, " &
                         "AL_IPI, " &
                         "DS_OBS, " &
                         "X_PROMOCAO, " &
                         "CD_NOME_PROMOCAO, " &
                         "DT_INICIO_PROMOCAO, " &
                         "DT_FIM_PROMOCAO, " &
                         "CD_ALMOXARIFADO, " &
                         "CD_LOTE, " &
                         "DT_ENTREGA, " &
                         "VL_UNITARIO_MOEDA, " &
                         "VL_TOTAL_MOEDA, " &
                         "VL_FCP_ST, " &
                         "VL_FCP_ICMS, " &
                         "VL_UNITARIO_ST, " &
                         "CD_TABELA_PRECO, " &
                         "PR_REDUCAO_ST, " &
                         "AL_FCP, " &
                         "AL_FCP_ST, " &
                         "NR_QUANTIDADE_METRAGEM, " &
                         "NR_COMPRIMENTO, " &
                         "NR_LARGURA, " &
                         "NR_ESPESSURA, " &
                         "NR_ALTURA, " &
                         "NR_INDICE_PESO, " &
                         "NR_LARGURA_ITEM, " &
                         "NR_CORTE, " &
                         "NR_DENSIDADE, " &
                         "AL_CBS, " &
                         "AL_IBS_ESTADUAL, " &
                         "AL_IBS_MUNICIPAL, " &
                         "AL_IMPOSTO_SELETIVO, " &
                         "AL_REDUCAO_IBS_ESTADUAL, " &
                         "AL_REDUCAO_IBS_MUNICIPAL, " &
                         "AL_REDUCAO_CBS, " &
                         "VL_BASE_CBS, " &
                         "VL_BASE_IBS_ESTADUAL, " &
                         "VL_BASE_IBS_MUNICIPAL, " &
                         "VL_BASE_IMPOSTO_SELETIVO, " &
                         "VL_CBS, " &
                         "VL_IBS_ESTADUAL, " &
                         "VL_IBS_MUNICIPAL, " &
                         "VL_IMPOSTO_SELETIVO)" &
                         "SELECT                                " & lbl_Cod.Text & ", " &
                                "CD_ITEM, " &
                                "CD_MATERIAL, " &
                                Codigo_Usuario & ", " &
                                "CD_CME, " &
                                "DS_CME, " &
                                "PR_COMISSAO, " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "VL_DESCONTO, " &
                                "PR_DESCONTO, " &
                                "CD_ORCAMENTO,  " &
                                "AL_ICMS, " &
                                "AL_IPI, " &
                                "DS_OBS, " &
                                "X_PROMOCAO, " &
                                "CD_NOME_PROMOCAO, " &
                                "DT_INICIO_PROMOCAO, " &
                                "DT_FIM_PROMOCAO, " &
                                "CD_ALMOXARIFADO, " &
                                "CD_LOTE, " &
                                "DT_ENTREGA, " &
                                "VL_UNITARIO_MOEDA, " &
                                "VL_TOTAL_MOEDA, " &
                                "VL_FCP_ST, " &
                                "VL_FCP_ICMS, " &
                                "VL_UNITARIO_ST, " &
                                "CD_TABELA_PRECO, " &
                                "PR_REDUCAO_ST, " &
                                "AL_FCP, " &
                                "AL_FCP_ST, " &
                                "NR_QUANTIDADE_METRAGEM, " &
                                "NR_COMPRIMENTO, " &
                                "NR_LARGURA, " &
                                "NR_ESPESSURA, " &
                                "NR_ALTURA, " &
                                "NR_INDICE_PESO, " &
                                "NR_LARGURA_ITEM, " &
                               "NR_CORTE, " &
                                "NR_DENSIDADE, " &
                                "AL_CBS, " &
                                "AL_IBS_ESTADUAL, " &
                                "AL_IBS_MUNICIPAL, " &
                                "AL_IMPOSTO_SELETIVO, " &
                                "AL_REDUCAO_IBS_ESTADUAL, " &
                                "AL_REDUCAO_IBS_MUNICIPAL, " &
                                "AL_REDUCAO_CBS, " &
                                "VL_BASE_CBS, " &
                                "VL_BASE_IBS_ESTADUAL, " &
                                "VL_BASE_IBS_MUNICIPAL, " &
                                "VL_BASE_IMPOSTO_SELETIVO, " &
                                "VL_CBS, " &
                                "VL_IBS_ESTADUAL, " &
                                "VL_IBS_MUNICIPAL, " &
                                "VL_IMPOSTO_SELETIVO " &
                           "FROM DBO.SEL_ORCAMENTOS_ITENS " &
                          "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

      End If

      frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviços."

      Application.DoEvents()

      ' Same pattern for services. X_Achou_Servicos pairs with X_Achou_Itens to decide whether the
      ' separate-launch question is asked.
      If Funcoes.Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & lbl_Cod.Text) > 0 Then

        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."

        Application.DoEvents()

        X_Achou_Servicos = True

        ' Services share the staging table with products. CD_SERVICO goes into CD_MATERIAL and
        ' DS_SERVICO into DS_MATERIAL, the unit is fixed as 'UN', and X_SERVICO is set to 1.
        ' Product rows do not set X_SERVICO, and the loop treats a False value as a product, so
        ' this flag is what sends a row down the service branches.
        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "(CD_LANCAMENTO,       " &
                         "CD_IMPORTACAO, " &
                         "CD_ITEM, " &
                         "CD_MATERIAL,    " &
                         "CD_USUARIO,         " &
                         "CD_CME, " &
                         "DS_CME, " &
                         "PR_COMISSAO, " &
                         "NR_QUANTIDADE, " &
                         "VL_UNITARIO, " &
                         "VL_TOTAL, " &
                         "AL_ISS, " &
                         "DS_MATERIAL,  " &
                         "DS_UNIDADE, " &
                         "X_SERVICO, " &
                         "DS_OBS, " &
                         "VL_DESCONTO, " &
                         "CD_TABELA_PRECO, " &
                         "AL_CBS, " &
                         "AL_IBS_ESTADUAL, " &
                         "AL_IBS_MUNICIPAL, " &
                         "AL_IMPOSTO_SELETIVO, " &
                         "AL_REDUCAO_IBS_ESTADUAL, " &
                         "AL_REDUCAO_IBS_MUNICIPAL, " &
                         "AL_REDUCAO_CBS, " &
                         "VL_BASE_CBS, " &
                         "VL_BASE_IBS_ESTADUAL, " &
                         "VL_BASE_IBS_MUNICIPAL, " &
                         "VL_BASE_IMPOSTO_SELETIVO, " &
                         "VL_CBS, " &
                         "VL_IBS_ESTADUAL, " &
                         "VL_IBS_MUNICIPAL, " &
                         "VL_IMPOSTO_SELETIVO, " &
                         "VL_DESCONTO_RATEADO)" &
                         "SELECT                                " & lbl_Cod.Text & ", " &
                                "CD_ORCAMENTO, " &
                                " CD_ITEM, " &
                                "CD_SERVICO, " &
                                Codigo_Usuario & ", " &
                                "CD_CME, " &
                                "DS_CME, " &
                                "PR_COMISSAO, " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "AL_ISS, " &
                                "DS_SERVICO,  " &
                                "'UN',        " &
                                "1,         " &
                                "DS_OBS, " &
                                "VL_DESCONTO, " &
                                "CD_TABELA_PRECO, " &
                                "AL_CBS, " &
                                "AL_IBS_ESTADUAL, " &
                                "AL_IBS_MUNICIPAL, " &
                                "AL_IMPOSTO_SELETIVO, " &
                                "AL_REDUCAO_IBS_ESTADUAL, " &
                                "AL_REDUCAO_IBS_MUNICIPAL, " &
                                "AL_REDUCAO_CBS, " &
                                "VL_BASE_CBS, " &
                                "VL_BASE_IBS_ESTADUAL, " &
                                "VL_BASE_IBS_MUNICIPAL, " &
                                "VL_BASE_IMPOSTO_SELETIVO, " &
                                "VL_CBS, " &
                                "VL_IBS_ESTADUAL, " &
                                "VL_IBS_MUNICIPAL, " &
                                "VL_IMPOSTO_SELETIVO, " &
                                "VL_DESCONTO_RATEADO " &
                           "FROM DBO.SEL_ORCAMENTOS_SERVICOS " &
                          "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

      End If

      frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços do Orçamento."

      Application.DoEvents()

      ' Counting the staging table, rather than trusting the two flags, confirms that the inserts
      ' produced rows for this user. Zero rows stops the process before any order row is created.
      If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) <= 0 Then

        MsgBox("Nenhum Produto / Serviço Informado no Orçamento Atual!" & vbCrLf &
               "Pedido não pode ser Gerado.", vbOKOnly + vbExclamation, My.Application.Info.Title)

        Procedures.Loading_Fim(False)

        Exit Sub

      End If

      ' When X_Valida_Estoque_Gerar_Pedido is on, the stock check for this budget must pass. On
      ' failure the method leaves before anything is written to TBL_PEDIDOS.
      If X_Valida_Estoque_Gerar_Pedido Then

        If Funcoes.Validar_Estoque_Gerar_Lancamentos_Automaticos(0, Me, lbl_Cod.Text) = False Then

          Exit Sub

        End If

      End If

      ' The separate-launch question is asked only when both kinds exist. With only products, or
      ' only services, everything goes into one order. Yes is not the default answer.
      If X_Achou_Itens And X_Achou_Servicos Then

        If MsgBox("Deseja Gerar Lançamentos Separados para Produtos / Serviços?", vbQuestion + vbDefaultButton2 + vbYesNo + vbOKOnly, My.Application.Info.Title) = vbYes Then

          Bln_Gera_Lancamentos_Separados_Produto_Servico = True

        End If

      End If

      ' Ajusta_NrItens runs after staging and before the header insert, so its effect is in place
      ' before the header copy and the item loop read the data.
      Ajusta_NrItens()

      frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."

      Application.DoEvents()

      Dim X_Status_Pedido As String = ""

      ' The initial order status comes from one of two sources. If the company has a billing
      ' flowchart, the status of its first step (CD_ITEM = 1) is used; otherwise a CD_STATUS
      ' greater than zero is taken from TBL_STATUS_GLOBAL.
      If Funcoes.Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) > 0 Then

        frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."

        Application.DoEvents()

        X_Status_Pedido = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_ITEM  = 1", "", "")

      Else

        frm_Principal.st_Status.Text = "Buscando Status."

        Application.DoEvents()

        X_Status_Pedido = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")

      End If

      ' A non-numeric status from either lookup falls back to 1, because the value is spliced
      ' unquoted into the header INSERT.
      If Not IsNumeric(X_Status_Pedido) Then

        X_Status_Pedido = "1"

      End If

      frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Pedido."

      Application.DoEvents()

      ' The header is copied column by column from TBL_ORCAMENTOS. CD_ENTIDADE becomes CD_CLIENTE,
      ' the origin is the fixed code 18, DS_IMPOSTOS and DS_VALIDADE get fixed texts, and the
      ' three timestamps use GETDATE(). The delivery date keeps the budget's date only when it is
      ' today or later; a null or past date, such as yesterday, is replaced by now. The
      ' purchase-order number comes from the textbox with each quote doubled, so O'Neil is sent as
      ' 'O''Neil'.
      ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_PEDIDOS(" &
                                      "CD_EMPRESA, " &
                                      "CD_FILIAL, " &
                                      "    CD_STATUS, " &
                                      "     CD_ORIGEM_DADOS, " &
                                      "CD_CLIENTE, " &
                                      " CD_FORMA_PAGAMENTO, " &
                                      "CD_CARTEIRA, " &
                                      "CD_FRETE, " &
                                      "CD_TRANSPORTADOR, " &
                                      "CD_PRAZO_ENTREGA, " &
                                      "NR_ITEM_ENDERECO_ENTREGA_NF, " &
                                       "CD_VENDEDOR, " &
                                       "    CD_USUARIO, " &
                                       "            CD_USUARIOAT, " &
                                       "        DS_IMPOSTOS, " &
                                       "DS_OBS, " &
                                       "DS_VALIDADE, " &
                                       "DT_CADASTRO, " &
                                       "DT_ATUALIZACAO, " &
                                       "DT_EMISSAO, " &
                                       "DT_ENTREGA, " &
                                      "DS_ATENCAO, " &
                                      "VL_TOTAL, " &
                                      "NR_ITENS, " &
                                      "VL_COTACAO, " &
                                      "VL_SERVICOS, " &
                                      "VL_MATERIAIS, " &
                                      "CD_ORCAMENTO, " &
                                      "CD_VENDEDOR_INDICADOR, " &
                                      "CD_MOEDA, " &
                                       "NR_ORDEM_COMPRA, " &
                                      "NR_QUANTIDADE, " &
                                      "NR_PESO_BRUTO, " &
                                      "NR_PESO_LIQUIDO, " &
                                      "CD_TABELA_PRECO, " &
                                      "PR_DESCONTO, " &
                                            "CD_TIPO_PEDIDO, " &
                                            "CD_OBRA, " &
                                      "VL_BASE_IBS_MUNICIPAL, " &
                                      "VL_IBS_MUNICIPAL, " &
                                      "VL_BASE_IBS_ESTADUAL, " &
                                      "VL_IBS_ESTADUAL, " &
                                      "VL_BASE_CBS, " &
                                      "VL_CBS, " &
                                      "VL_BASE_IMPOSTO_SELETIVO, " &
                                      "VL_IMPOSTO_SELETIVO) " &
                                      "SELECT						 " &
                                      "CD_EMPRESA, " &
                                      "CD_FILIAL, " &
                                      " " & X_Status_Pedido & ", " &
                                      " 18,              " &
                                      "CD_ENTIDADE, " &
                                      "CD_FORMA_PAGAMENTO, " &
                                      "CD_CARTEIRA, " &
                                      "CD_FRETE, " &
                                      "CD_TRANSPORTADOR, " &
                                      "CD_PRAZO_ENTREGA, " &
                                      "NR_ITEM_ENDERECO_ENTREGA_NF, " &
                                       "CD_VENDEDOR, " &
                                       " " & Variaveis.Codigo_Usuario & " , " &
                                       " " & Variaveis.Codigo_Usuario & ", " &
                                       " 'Inclusos', " &
                                  "  DS_OBS, " &
                                       "'10 Dias', " &
                                       "GETDATE()  , " &
                                       "GETDATE()     , " &
                                       "GETDATE() , " &
                                      "CASE WHEN DT_ENTREGA IS NULL OR DT_ENTREGA < CAST(GETDATE() AS DATE) THEN GETDATE() ELSE DT_ENTREGA END, " &
                                      "DS_ATENCAO, " &
                                      "VL_TOTAL, " &
                                      "NR_ITENS, " &
                                      "VL_COTACAO, " &
                                      "VL_SERVICOS, " &
                                      "VL_MATERIAIS, " &
                                      "CD_ORCAMENTO, " &
                                      "CD_VENDEDOR_INDICADOR, " &
                                      "CD_MOEDA, " &
                                       "'" & Replace(txt_NrOrdemCompra.Text, "'", "''") & "', " &
                                      "NR_QUANTIDADE, " &
                                      "NR_PESO_BRUTO, " &
                                      "NR_PESO_LIQUIDO, " &
                                      "CD_TABELA_PRECO, " &
                                      "PR_DESCONTO, " &
                                      "" & Str_Tipo_Pedido & ", " &
                                       "CD_OBRA, " &
                                      "VL_BASE_IBS_MUNICIPAL, " &
                                      "VL_IBS_MUNICIPAL, " &
                                      "VL_BASE_IBS_ESTADUAL, " &
                                      "VL_IBS_ESTADUAL, " &
                                      "VL_BASE_CBS, " &
                                      "VL_CBS, " &
                                      "VL_BASE_IMPOSTO_SELETIVO, " &
                                      "VL_IMPOSTO_SELETIVO " &
                                 "FROM dbo.TBL_ORCAMENTOS " &
                                 "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

      frm_Principal.st_Status.Text = "Aguarde Gerando Itens."

      Application.DoEvents()

      ' The new order code is taken from the identity of TBL_PEDIDOS right after the header
      ' insert. Every item, service and serial-number row below, and every cleanup delete, is
      ' keyed on this code.
      Dim Str_Codigo_Pedido_Gerado As Long = Funcoes.Busca_Identity("DBO.TBL_PEDIDOS")

      ' Str_Importacao remembers the last CD_IMPORTACAO whose header adjustments were applied, so
      ' those adjustments run once per distinct value.
      Dim Str_Importacao As String = ""

      If IsNumeric(Str_Codigo_Pedido_Gerado) Then

        ' X_Rst_Verifica_Natureza_Estoque is the cursor over the staged rows. X_Rst_VerificaCodigo
        ' is a second recordset, closed and reopened for each row to read a material's
        ' stock-nature columns from SEL_MATERIAIS.
        Dim X_Rst_Verifica_Natureza_Estoque As New ADODB.Recordset
        Dim X_Rst_VerificaCodigo As New ADODB.Recordset
        Dim Str_Sql As String

        With X_Rst_VerificaCodigo
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ' X_Rst_AliquotaImpostos is assigned the same Recordset object, so both names read the
        ' same current row, and MoveNext through either one advances both. The client-side cursor
        ' set on it makes RecordCount usable in the check below.
        Dim X_Rst_AliquotaImpostos As ADODB.Recordset = X_Rst_Verifica_Natureza_Estoque

        With X_Rst_AliquotaImpostos
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ' Ordering by CD_IMPORTACAO keeps rows from the same origin together. The Str_Importacao
        ' comparison relies on this to apply the header updates once per origin.
        Str_Sql = "SELECT " &
                          "CD_LANCAMENTO, " &
                          "CD_ITEM, " &
                          "CD_IMPORTACAO, " &
                          "CD_TIPO_DOCUMENTO, " &
                          "DS_MATERIAL, " &
                          "CD_MATERIAL, " &
                          "X_SERVICO, " &
                          "AL_FCP, " &
                          "AL_FCP_ST " &
                    "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                    "WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") " &
                    "ORDER BY CD_IMPORTACAO"

        ' Opens the staged-row query on the shared cursor through Procedures.Abrir_RecordSet.
        Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Rst_Verifica_Natureza_Estoque, Str_Sql)

        Str_Sql = String.Empty

        ' With no staged rows the loop is skipped. X_Item_Pedido and X_Item_Servico number
        ' products and services separately from 1, ignoring the staged CD_ITEM. For example,
        ' staged products with CD_ITEM 1 and 3 plus one service become order items 1 and 2 and
        ' service item 1.
        If X_Rst_AliquotaImpostos.RecordCount > 0 Then

          Dim X_Item_Pedido As Integer = 1
          Dim X_Item_Servico As Integer = 1

          X_Rst_AliquotaImpostos.MoveFirst()

          Do While Not X_Rst_AliquotaImpostos.EOF

            ' For a product, the CME code and its description are first read from the staged row
            ' matching material, origin, item and user, which is the value the budget already
            ' carried.
            If X_Rst_Verifica_Natureza_Estoque.Fields.Item("X_SERVICO").Value = False Then

              Str_Estoque = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS",
                                                        "CD_MATERIAL = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value &
                                                        " AND CD_ITEM = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

              Str_Descricao_Estoque = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                            Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS",
                                                            "CD_MATERIAL = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value &
                                                            " AND CD_ITEM = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

              ' A missing or non-numeric staged CME falls back to the material's registration. The
              ' _DUF columns are used when the client and company UF are equal, and the _FUF
              ' columns otherwise. A null column yields an empty string, which the numeric check
              ' further down rejects.
              If Not IsNumeric(Str_Estoque) Then

                With X_Rst_VerificaCodigo
                  If .State = 1 Then
                    .Close()
                  End If
                End With

                Str_Sql = "SELECT " &
                                  "CD_CME_DUF, " &
                                  "CD_CME_FUF, " &
                                  "DS_CME_DUF, " &
                                  "DS_CME_FUF " &
                            "FROM DBO.SEL_MATERIAIS " &
                           "WHERE (CD_MATERIAL = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_MATERIAL").Value & ")"

                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name,
                                           Me.Name, 0, X_Rst_VerificaCodigo, Str_Sql)

                Str_Sql = String.Empty

                ' Worked case: client UF "SP" and company UF "SP" read CD_CME_DUF and DS_CME_DUF;
                ' client "RJ" with company "SP" reads CD_CME_FUF and DS_CME_FUF.
                If Str_UF_Cliente = Str_UF_Empresa Then

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("CD_CME_DUF").Value) = False Then

                    Str_Estoque = X_Rst_VerificaCodigo.Fields.Item("CD_CME_DUF").Value

                  Else

                    Str_Estoque = ""

                  End If

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("DS_CME_DUF").Value) = False Then

                    Str_Descricao_Estoque = X_Rst_VerificaCodigo.Fields.Item("DS_CME_DUF").Value

                  Else

                    Str_Descricao_Estoque = ""

                  End If

                Else

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("CD_CME_FUF").Value) = False Then

                    Str_Estoque = X_Rst_VerificaCodigo.Fields.Item("CD_CME_FUF").Value

                  Else

                    Str_Estoque = ""

                  End If

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("DS_CME_FUF").Value) = False Then

                    Str_Descricao_Estoque = X_Rst_VerificaCodigo.Fields.Item("DS_CME_FUF").Value

                  Else

                    Str_Descricao_Estoque = ""

                  End If

                End If

                X_Rst_VerificaCodigo.Close()

              End If

            End If

            ' When everything goes into one order, a service row always takes its CME from
            ' SEL_MATERIAIS by the same UF rule, ignoring the staged CD_CME. In separate mode,
            ' service rows skip this lookup and also skip the service insert further down.
            If Bln_Gera_Lancamentos_Separados_Produto_Servico = False Then

              If X_Rst_Verifica_Natureza_Estoque.Fields.Item("X_SERVICO").Value = True Then

                With X_Rst_VerificaCodigo
                  If .State = 1 Then
                    .Close()
                  End If
                End With

                Str_Sql = "SELECT " &
                                  "CD_CME_DUF, " &
                                  "CD_CME_FUF, " &
                                  "DS_CME_DUF, " &
                                  "DS_CME_FUF " &
                            "FROM DBO.SEL_MATERIAIS " &
                           "WHERE (CD_MATERIAL = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_MATERIAL").Value & ")"

                Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name,
                                           Me.Name, 0, X_Rst_VerificaCodigo, Str_Sql)

                Str_Sql = String.Empty

                If Str_UF_Cliente = Str_UF_Empresa Then

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("CD_CME_DUF").Value) = False Then

                    Str_Estoque = X_Rst_VerificaCodigo.Fields.Item("CD_CME_DUF").Value

                  Else

                    Str_Estoque = ""

                  End If

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("DS_CME_DUF").Value) = False Then

                    Str_Descricao_Estoque = X_Rst_VerificaCodigo.Fields.Item("DS_CME_DUF").Value

                  Else

                    Str_Descricao_Estoque = ""

                  End If

                Else

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("CD_CME_FUF").Value) = False Then

                    Str_Estoque = X_Rst_VerificaCodigo.Fields.Item("CD_CME_FUF").Value

                  Else

                    Str_Estoque = ""

                  End If

                  If IsDBNull(X_Rst_VerificaCodigo.Fields.Item("DS_CME_FUF").Value) = False Then

                    Str_Descricao_Estoque = X_Rst_VerificaCodigo.Fields.Item("DS_CME_FUF").Value

                  Else

                    Str_Descricao_Estoque = ""

                  End If

                End If

                X_Rst_VerificaCodigo.Close()

                ' A service without a numeric CME aborts the whole generation, naming the service
                ' by its staged DS_MATERIAL.
                If Not IsNumeric(Str_Estoque) Then

                  MsgBox("Natureza do Estoque do Serviço: " & X_Rst_AliquotaImpostos.Fields.Item("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf &
                        "Favor Verificar Configurações.", vbOKOnly + vbExclamation, My.Application.Info.Title)

                  ' On this abort path the generated order's rows are deleted child-first: serial
                  ' numbers, then items, then services, and finally the header. Each delete is a
                  ' parameterised call on the order code, before the shared cursor is closed and
                  ' the loading indicator is ended.
                  Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)
                  Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)
                  Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)
                  Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)

                  X_Rst_AliquotaImpostos.Close()

                  X_Rst_Verifica_Natureza_Estoque = Nothing

                  Procedures.Loading_Fim(False)

                  Exit Sub

                End If

              End If

            End If

            ' The staged AL_ICMS becomes this row's default ICMS rate; for a product, the tax grid
            ' below may replace it. INSS, IRRF and CSLL are reset to "0,00" on every row, so a
            ' previous row's values do not carry into this one before Get_Aliquota_Impostos runs
            ' for services.
            If IsNumeric(X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value) Then

              Str_ICMS_ST = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS",
                                                        "CD_IMPORTACAO = " & X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value & " AND CD_ITEM = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_ITEM").Value &
                                                        " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

              Aliquota_INSS = "0,00"
              Aliquota_IRRF = "0,00"
              Aliquota_CSLL = "0,00"

            Else

              Str_ICMS_ST = "0,00"
              Aliquota_INSS = "0,00"
              Aliquota_IRRF = "0,00"
              Aliquota_CSLL = "0,00"

            End If

            ' PIS and COFINS are reset on each row and raised only when the tax grid returns a
            ' positive rate, so a product without grid rates is written with 0.
            Al_PIS = 0
            Al_COFINS = 0

            ' Products consult the tax grid through BuscaGradeTributariaServico, built from
            ' _contexto, OrigemPagamento.Servico and the form's code, and queried by material. For
            ' example, a staged AL_ICMS of 12 and a grid AliquotaIcms of 18 write 18.
            If X_Rst_Verifica_Natureza_Estoque.Fields.Item("X_SERVICO").Value = False Then

              Dim objBuscaGradeTributaria As New BuscaGradeTributariaServico(_contexto, OrigemPagamento.Servico, txt_Codigo.Text, Nothing)

              Dim dadosGradeTributariaItem As DadosGradeTributariaItem = objBuscaGradeTributaria.Buscar(X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_MATERIAL").Value)

              If Not IsNothing(dadosGradeTributariaItem) Then

                ' A positive output CME from the grid overrides the CME chosen above, together
                ' with its description. A zero output CME keeps the staged or registration value.
                If dadosGradeTributariaItem.CodigoCmeSaida > 0 Then

                  Str_Estoque = dadosGradeTributariaItem.CodigoCmeSaida
                  Str_Descricao_Estoque = dadosGradeTributariaItem.DescricaoCmeSaida

                End If

                ' A positive reduction from the grid is used as is. Otherwise
                ' Funcoes.Validar_Reducao supplies one for the material, starting from the current
                ' Str_Redução_ICMS.
                If dadosGradeTributariaItem.PercentualReducaoIcms > 0 Then

                  Str_Redução_ICMS = dadosGradeTributariaItem.PercentualReducaoIcms

                Else

                  Str_Redução_ICMS = Funcoes.Validar_Reducao(Me, X_Rst_AliquotaImpostos.Fields.Item("CD_MATERIAL").Value, Str_Redução_ICMS)

                End If

                ' When the grid returns data, margin, ICMS rate and the value later written to
                ' Al_ICMS_SUBST always come from the grid, even when they are zero.
                Str_Margem_ST = dadosGradeTributariaItem.MargemSituacaoTributaria
                Str_ICMS_ST = dadosGradeTributariaItem.AliquotaIcms
                Str_FCP_ST = dadosGradeTributariaItem.AliquotaIcmsSubstituto

                If dadosGradeTributariaItem.AliquotaPis > 0 Then

                  Al_PIS = dadosGradeTributariaItem.AliquotaPis

                End If

                If dadosGradeTributariaItem.AliquotaCofins > 0 Then

                  Al_COFINS = dadosGradeTributariaItem.AliquotaCofins

                End If

              Else

                ' Without grid data, the reduction still comes from Validar_Reducao, margin and
                ' Str_FCP_ST become 0, and the ICMS rate stays at the staged AL_ICMS.
                Str_Redução_ICMS = Funcoes.Validar_Reducao(Me, X_Rst_AliquotaImpostos.Fields.Item("CD_MATERIAL").Value, Str_Redução_ICMS)
                Str_Margem_ST = 0
                Str_FCP_ST = 0

              End If

            End If

            ' Final check on this row's stock nature. A non-numeric value triggers the same
            ' child-first cleanup as the service check and ends the method.
            If Not IsNumeric(Str_Estoque) Then

              MsgBox("Natureza do Estoque do Produto: " & X_Rst_AliquotaImpostos.Fields.Item("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbCrLf &
                        "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", vbOKOnly + vbExclamation, My.Application.Info.Title)

              Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)
              Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)
              Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)
              Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?", Str_Codigo_Pedido_Gerado)

              X_Rst_AliquotaImpostos.Close()

              X_Rst_Verifica_Natureza_Estoque = Nothing

              Procedures.Loading_Fim(False)

              Exit Sub

            End If

            ' Product rows go through, in this order: tax classification, item insert,
            ' serial-number copy, then the product counter advances.
            If X_Rst_Verifica_Natureza_Estoque.Fields.Item("X_SERVICO").Value = False Then

              frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

              Application.DoEvents()

              ' The tax classification is looked up by the chosen CME. The null-conditional access
              ' passes Nothing to FormatarTexto when no classification is found, for both the CST
              ' column and the classification column.
              Dim objClassificacaoTributaria As ClassificacaoTributaria = ObterClassificacaoTributaria(Str_Estoque)

              ' Writes one order item per staged product. The order code, item number,
              ' salesperson, user, CME and the six rates are spliced in as literals; the rest is
              ' copied from staging. CDbl and Replace send a rate like "12,5" as 12.5.
              ' NR_ITEM_ORDEM_COMPRA takes the supplier's product code only when a
              ' TBL_MATERIAIS_FORNECEDOR row for this material and client has
              ' X_UTILIZA_CODIGO_PRODUTO = 1; otherwise the left join gives NULL and the item
              ' number is used. TOP 1 keeps one row when several join rows match.
              ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS (" &
                               "CD_PEDIDO, " &
                               "CD_ITEM, " &
                               "CD_VENDEDOR, " &
                               "CD_MATERIAL, " &
                               "CD_USUARIO, " &
                               "CD_USUARIOAT, " &
                               "CD_CME, " &
                               "DS_CME, " &
                               "CD_ENTIDADE_VENDA_ORDEM, " &
                               "CD_TIPO_EMBALAGEM, " &
                               "NR_QUANTIDADE, " &
                               "AL_ICMS, " &
                               "AL_PIS, " &
                               "AL_COFINS, " &
                               "Al_ICMS_SUBST, " &
                               "AL_MARGEM_SUBST, " &
                               "PR_REDUCAO, " &
                               "AL_IPI, " &
                               "VL_UNITARIO, " &
                               "VL_TOTAL, " &
                               "DS_MATERIAL, " &
                               "VL_DESCONTO, " &
                               "PR_DESCONTO, " &
                               "DS_UNIDADE, " &
                               "PR_COMISSAO, " &
                               "DS_OBS, " &
                               "X_PROMOCAO, " &
                               "CD_NOME_PROMOCAO, " &
                               "DT_INICIO_PROMOCAO, " &
                               "DT_FIM_PROMOCAO, " &
                               "DT_ATUALIZACAO, " &
                               "CD_LOTE, " &
                               "CD_ALMOXARIFADO, " &
                               "DT_ENTREGA, " &
                               "VL_UNITARIO_MOEDA, " &
                               "VL_TOTAL_MOEDA, " &
                               "VL_FCP_ST, " &
                               "VL_FCP_ICMS, " &
                               "VL_UNITARIO_ST, " &
                               "CD_TABELA_PRECO, " &
                               "NR_QUANTIDADE_METRAGEM, " &
                               "NR_COMPRIMENTO, " &
                               "NR_LARGURA, " &
                               "NR_ESPESSURA, " &
                               "NR_ALTURA, " &
                               "NR_INDICE_PESO, " &
                               "NR_ITEM_ORDEM_COMPRA, " &
                               "PR_REDUCAO_ST, " &
                               "AL_FCP, " &
                               "AL_FCP_ST, " &
                               "NR_LARGURA_ITEM, " &
                               "NR_CORTE, " &
                               "NR_DENSIDADE, " &
                               "AL_CBS, " &
                               "AL_IBS_ESTADUAL, " &
                               "AL_IBS_MUNICIPAL, " &
                               "AL_IMPOSTO_SELETIVO, " &
                               "AL_REDUCAO_IBS_ESTADUAL, " &
                               "AL_REDUCAO_IBS_MUNICIPAL, " &
                               "AL_REDUCAO_CBS, " &
                               "VL_BASE_CBS, " &
                               "VL_BASE_IBS_ESTADUAL, " &
                               "VL_BASE_IBS_MUNICIPAL, " &
                               "VL_BASE_IMPOSTO_SELETIVO, " &
                               "VL_CBS, " &
                               "VL_IBS_ESTADUAL, " &
                               "VL_IBS_MUNICIPAL, " &
                               "VL_IMPOSTO_SELETIVO, " &
                               "CD_CST_IBS_CBS, " &
                               "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, " &
                               "Vl_DESCONTO_RATEADO)" &
                         "SELECT " &
                                " TOP 1 " &
                                " " & Str_Codigo_Pedido_Gerado & ", " &
                                " " & X_Item_Pedido & ", " &
                                " " & txt_Vendedor.Text & ", " &
                                " TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL, " &
                                " " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " &
                                " " & Str_Estoque & ", '" & Replace(Str_Descricao_Estoque, "'", "''") & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, NR_QUANTIDADE, " &
                                "" & Replace(CDbl(Str_ICMS_ST), ",", ".") & ", " &
                               "" & Replace(CDbl(Al_PIS), ",", ".") & " , " &
                               "" & Replace(CDbl(Al_COFINS), ",", ".") & " , " &
                               "" & Replace(CDbl(Str_FCP_ST), ",", ".") & ", " &
                               "" & Replace(CDbl(Str_Margem_ST), ",", ".") & ", " &
                               "" & Replace(CDbl(Str_Redução_ICMS), ",", ".") & ", " &
                               "AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, " &
                               "PR_COMISSAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, " &
                               "GETDATE()     , CD_LOTE, CD_ALMOXARIFADO, DT_ENTREGA, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, " &
                               "VL_FCP_ST, VL_FCP_ICMS, VL_UNITARIO_ST, CD_TABELA_PRECO, NR_QUANTIDADE_METRAGEM, NR_COMPRIMENTO, " &
                               "NR_LARGURA, NR_ESPESSURA, NR_ALTURA, NR_INDICE_PESO, " &
                               $"IIF(TBL_MATERIAIS_FORNECEDOR.X_UTILIZA_CODIGO_PRODUTO = 1, TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL_FORNECEDOR, {X_Item_Pedido}), PR_REDUCAO_ST, AL_FCP, AL_FCP_ST, " &
                               "NR_LARGURA_ITEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, " &
                               "VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, " &
                               $"{ FormatarTexto(objClassificacaoTributaria?.CodigoCstIbsCbs, Nothing)}, " &
                               $"{ FormatarTexto(objClassificacaoTributaria?.CodigoClassificacaoTributaria, Nothing)}, " &
                               "VL_DESCONTO_RATEADO " &
                         "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                         "LEFT JOIN TBL_MATERIAIS_FORNECEDOR ON TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL AND CD_FORNECEDOR = " & txt_Cliente.Text & " AND TBL_MATERIAIS_FORNECEDOR.X_UTILIZA_CODIGO_PRODUTO = 1 " &
                        "WHERE TMP_IMPORTAR_LANCAMENTOS.CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND TMP_IMPORTAR_LANCAMENTOS.CD_ITEM = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_ITEM").Value)

              frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & X_Item_Pedido & "."

              Application.DoEvents()

              ' Serial numbers are copied from TBL_ORDEM_SERVICO_NUMEROS_SERIE where CD_ORDEM is
              ' the budget code and CD_ITEM_ORDEM equals the new item number, read before
              ' X_Item_Pedido advances. Serial rows therefore attach by position in the new
              ' numbering, and an item with no matching rows inserts nothing.
              ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE (" &
                                                   "CD_PEDIDO, " &
                                                   "CD_ITEM, " &
                                                   "CD_ITEM_PEDIDO, " &
                                                   "CD_USUARIO, " &
                                                   "CD_USUARIOAT, " &
                                                   "CD_MATERIAL, " &
                                                   "DS_MATERIAL, " &
                                                   "DS_UNIDADE, " &
                                                   "DS_NR_SERIE, " &
                                                   "DS_OBS, " &
                                                   "NR_QUANTIDADE_PEDIDO)" &
                                                "SELECT " &
                                                   "" & Str_Codigo_Pedido_Gerado & ", " &
                                                   "CD_ITEM, " &
                                                   "" & X_Item_Pedido & ", " &
                                                   "" & Variaveis.Codigo_Usuario & ", " &
                                                   "" & Variaveis.Codigo_Usuario & ", " &
                                                   "CD_MATERIAL, " &
                                                   "DS_MATERIAL, " &
                                                   "DS_UNIDADE, " &
                                                   "DS_NR_SERIE, " &
                                                   "DS_OBS, " &
                                                   "NR_QUANTIDADE_ORDEM " &
                                               "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE " &
                                               "WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & X_Item_Pedido)

              ' The counter advances only after both the item and its serial numbers are written,
              ' so the two inserts share one number.
              X_Item_Pedido = X_Item_Pedido + 1

            Else

              ' Service branch: Get_Aliquota_Impostos runs with the CME chosen above and the
              ' service code, before IRRF, INSS and CSLL are read into the insert.
              Get_Aliquota_Impostos(Str_Estoque, X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_MATERIAL").Value)

              If Bln_Gera_Lancamentos_Separados_Produto_Servico = False Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."

                Application.DoEvents()

                ' Services are written with the new service item number, the chosen CME and
                ' description, and the staged ISS. IRRF, INSS and CSLL are formatted with CDbl and
                ' Replace. DS_MATERIAL feeds DS_SERVICO and DS_OBS feeds DS_INFO_ADICIONAL_NFE.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (" &
                                "CD_PEDIDO, " &
                                "CD_ITEM, " &
                                "CD_VENDEDOR, " &
                                "CD_SERVICO, " &
                                "CD_USUARIO, " &
                                "CD_USUARIOAT, " &
                                "CD_CME, " &
                                "DS_CME, " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "PR_COMISSAO, " &
                                "AL_ISS, " &
                                "AL_IRRF, " &
                                "AL_INSS, " &
                                "AL_CSLL, " &
                                "DS_SERVICO, " &
                                "DS_UNIDADE, " &
                                "DS_INFO_ADICIONAL_NFE, " &
                                "DT_ATUALIZACAO, " &
                                "CD_TABELA_PRECO, " &
                                "AL_CBS, " &
                                "AL_IBS_ESTADUAL, " &
                                "AL_IBS_MUNICIPAL, " &
                                "AL_IMPOSTO_SELETIVO, " &
                                "AL_REDUCAO_IBS_ESTADUAL, " &
                                "AL_REDUCAO_IBS_MUNICIPAL, " &
                                "AL_REDUCAO_CBS, " &
                                "VL_BASE_CBS, " &
                                "VL_BASE_IBS_ESTADUAL, " &
                                "VL_BASE_IBS_MUNICIPAL, " &
                                "VL_BASE_IMPOSTO_SELETIVO, " &
                                "VL_CBS, " &
                                "VL_IBS_ESTADUAL, " &
                                "VL_IBS_MUNICIPAL, " &
                                "VL_IMPOSTO_SELETIVO, " &
                                "VL_DESCONTO_RATEADO, " &
                                "VL_DESCONTO)" &
                                "SELECT                            " & Str_Codigo_Pedido_Gerado & ", " &
                                                                       "" & X_Item_Servico & ", " &
                                                                       "" & txt_Vendedor.Text & ", " &
                                                                       "CD_MATERIAL, " &
                                                                       "" & Variaveis.Codigo_Usuario & ", " &
                                                                       "" & Variaveis.Codigo_Usuario & ", " &
                                                                       "" & Str_Estoque & ", " &
                                                                       "'" & Replace(Str_Descricao_Estoque, "'", "''") & "', " &
                                                                       "NR_QUANTIDADE, " &
                                                                       "VL_UNITARIO, " &
                                                                       "VL_TOTAL, " &
                                                                       "PR_COMISSAO, " &
                                                                       "AL_ISS, " &
                                                                       "" & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " &
                                                                       "" & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " &
                                                                       "" & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " &
                                                                       "DS_MATERIAL, " &
                                                                       "DS_UNIDADE, " &
                                                                       "DS_OBS, " &
                                                                       "GETDATE()     , " &
                                                                       "CD_TABELA_PRECO, " &
                                                                       "AL_CBS, " &
                                                                       "AL_IBS_ESTADUAL, " &
                                                                       "AL_IBS_MUNICIPAL, " &
                                                                       "AL_IMPOSTO_SELETIVO, " &
                                                                       "AL_REDUCAO_IBS_ESTADUAL, " &
                                                                       "AL_REDUCAO_IBS_MUNICIPAL, " &
                                                                       "AL_REDUCAO_CBS, " &
                                                                       "VL_BASE_CBS, " &
                                                                       "VL_BASE_IBS_ESTADUAL, " &
                                                                       "VL_BASE_IBS_MUNICIPAL, " &
                                                                       "VL_BASE_IMPOSTO_SELETIVO, " &
                                                                       "VL_CBS, " &
                                                                       "VL_IBS_ESTADUAL, " &
                                                                       "VL_IBS_MUNICIPAL, " &
                                                                       "VL_IMPOSTO_SELETIVO, " &
                                                                       "VL_DESCONTO_RATEADO, " &
                                                                       "VL_DESCONTO " &
                                                                  "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_ITEM").Value & "")

                ' Service numbering advances only when a service is actually inserted, so in
                ' separate mode it stays at 1.
                X_Item_Servico = X_Item_Servico + 1

              End If

            End If

            ' Header adjustments run once per distinct CD_IMPORTACAO. The origin budget may be
            ' closed with status 2 and its MD5 recorded, and the form's discount, other, freight
            ' and FOB freight values are added onto the order header. The rows staged above all
            ' carry this budget's code, so these adjustments happen on the first row processed.
            If IsNumeric(X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value) Then

              If Str_Importacao <> X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value.ToString Then

                Str_Importacao = X_Rst_AliquotaImpostos.Fields.Item("CD_IMPORTACAO").Value

                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."

                Application.DoEvents()

                ' Closing the origin budget depends on the X_Finalizar_Orcamento_Gerar_Pedido
                ' setting. Procedures.GravarMD5 runs right after the status change on the same row
                ' filter.
                If X_Finalizar_Orcamento_Gerar_Pedido Then

                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO =  " & Str_Importacao)

                  Procedures.GravarMD5($"CD_ORCAMENTO = {Str_Importacao}", "TBL_ORCAMENTOS", "")

                End If

                ' Each amount is added only when the textbox value is above zero. CDbl then
                ' Replace turns text such as "150,75" into 150.75 for SQL, and the new value is
                ' added to whatever the header column already holds.
                If txt_VlDesconto.Text > 0 Then

                  frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."

                  Application.DoEvents()

                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_PEDIDO = " & Str_Codigo_Pedido_Gerado)

                End If

                If txt_VlOutras.Text > 0 Then

                  frm_Principal.st_Status.Text = "Atualizando Valor de Outras."

                  Application.DoEvents()

                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(txt_VlOutras.Text), ",", ".") & " WHERE CD_PEDIDO = " & Str_Codigo_Pedido_Gerado)

                End If

                If txt_VlFrete_NF.Text > 0 Then

                  frm_Principal.st_Status.Text = "Atualizando Valor do Frete."

                  Application.DoEvents()

                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(txt_VlFrete_NF.Text), ",", ".") & " WHERE CD_PEDIDO = " & Str_Codigo_Pedido_Gerado)

                End If

                If txtValorFreteFOB.Text > 0 Then

                  frm_Principal.st_Status.Text = "Atualizando Valor do Frete FOB."

                  Application.DoEvents()

                  ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_FRETE_FOB = VL_FRETE_FOB + " & Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & " WHERE CD_PEDIDO = " & Str_Codigo_Pedido_Gerado)

                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."

                Application.DoEvents()

                ' The origin code is appended to the order's DS_OBS, with a space on each side.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' " & Str_Importacao & " ' WHERE CD_PEDIDO = " & Str_Codigo_Pedido_Gerado)

              End If

            End If

            'Atualiza Aliquota Impostos
            Funcoes.Regra_Calculo_Impostos(Me, Str_Codigo_Pedido_Gerado, X_Rst_Verifica_Natureza_Estoque.Fields.Item("CD_ITEM").Value, 3, False)

            ' Regra_Calculo_Impostos, called just above, runs for every staged row, product or
            ' service, with the order code, the staged CD_ITEM and the value 3, after that row's
            ' inserts.
            Application.DoEvents()

            X_Rst_AliquotaImpostos.MoveNext()

          Loop

        End If

        ' Closing through the alias closes the one shared cursor; the three variables are then
        ' released.
        X_Rst_AliquotaImpostos.Close()

        X_Rst_Verifica_Natureza_Estoque = Nothing

        X_Rst_VerificaCodigo = Nothing

        X_Rst_AliquotaImpostos = Nothing

      End If

      ' With the same setting on, the budget's own status is set to 2 after the loop as well,
      ' whether or not the per-origin update in the loop ran.
      If X_Finalizar_Orcamento_Gerar_Pedido Then

        frm_Principal.st_Status.Text = "Atualizando Status do Orçamento."

        Application.DoEvents()

        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

        Procedures.GravarMD5($"CD_ORCAMENTO = {txt_Codigo.Text}", "TBL_ORCAMENTOS", "")

      End If

      ' The success message then gains the code or codes of the launches created, according to the
      ' separate-launch choice.
      Dim X_Msg_Lancamentos_Gerados As String = "PEDIDO DE VENDA GERADO COM SUCESSO!"

      If Bln_Gera_Lancamentos_Separados_Produto_Servico Then

        ' Gera_Pedidos_Servicos creates the separate service launch. If it returns False, the
        ' method stops here, skipping the payment copy, the totals and the opening of the order
        ' screen.
        If Gera_Pedidos_Servicos() = False Then

          Procedures.Loading_Fim(False)

          Exit Sub

        End If

        frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Pedido Nr.: " & Str_Codigo_Pedido_Gerado & "."

        Application.DoEvents()

        ' If the main order has no items, its header is deleted. The code left in
        ' Variaveis.Codigo_Pesquisado then becomes the code reported and the one opened
        ' afterwards.
        If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & Str_Codigo_Pedido_Gerado) <= 0 Then

          frm_Principal.st_Status.Text = "Aguarde... Excluindo Pedido Nr.: " & Str_Codigo_Pedido_Gerado & "."

          Application.DoEvents()

          ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = " & Str_Codigo_Pedido_Gerado)

          If Variaveis.Codigo_Pesquisado > 0 Then

            X_Msg_Lancamentos_Gerados = X_Msg_Lancamentos_Gerados & vbCrLf & "Código de Lançamento Número: " & Variaveis.Codigo_Pesquisado

            Str_Codigo_Pedido_Gerado = Variaveis.Codigo_Pesquisado

          End If

        Else

          ' When both launches exist, the message lists the main order code and the code in
          ' Variaveis.Codigo_Pesquisado; for example, it reads "1520 e 1521".
          If Variaveis.Codigo_Pesquisado > 0 Then

            X_Msg_Lancamentos_Gerados = X_Msg_Lancamentos_Gerados & vbCrLf & "Códigos de Lançamento Números: " & Str_Codigo_Pedido_Gerado & " e " & Variaveis.Codigo_Pesquisado

          Else

            X_Msg_Lancamentos_Gerados = X_Msg_Lancamentos_Gerados & vbCrLf & "Código de Lançamento Número: " & Str_Codigo_Pedido_Gerado

          End If

        End If

      Else

        ' With a single order, the message names the one generated code.
        X_Msg_Lancamentos_Gerados = X_Msg_Lancamentos_Gerados & vbCrLf & "Código de Lançamento Número: " & Str_Codigo_Pedido_Gerado

      End If

      ' Post-processing on the final code runs in this order: payments copied to the order, cost
      ' apportionment and totals by stored procedure, the tax-rule check, then the header totals
      ' for the IBS, CBS and selective-tax fields using the client code. All of these run after
      ' every item and service row is written.
      CopiarPagamentosPedidoGerado(Str_Codigo_Pedido_Gerado)

      frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."

      Application.DoEvents()

      ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Str_Codigo_Pedido_Gerado)
      ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_PEDIDOS " & Str_Codigo_Pedido_Gerado)

      Funcoes.Verifica_Regra_Impostos(Me, Str_Codigo_Pedido_Gerado, 3)

      _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", Str_Codigo_Pedido_Gerado, txt_Cliente.Text)

      Procedures.Loading_Fim(False)

      ' The budget is reloaded so the form shows its updated data. After the message,
      ' Codigo_Pesquisado is switched to the new order code for the order screen opened below.
      Codigo_Pesquisado = lbl_Cod.Text

      Call Localizar()

      MsgBox(X_Msg_Lancamentos_Gerados, vbInformation + vbOKOnly, My.Application.Info.Title)

      Codigo_Pesquisado = Str_Codigo_Pedido_Gerado

      If Codigo_Pesquisado > 0 Then

        frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Pedido Padrão."
        Application.DoEvents()

        ' NR_TELA_PEDIDO_PENDENTE_ABRIR, read for the current company and branch, picks the
        ' screen: 0 opens frm_Pedidos, 1 opens frm_Pedidos_Balcao and 2 opens frm_Pedidos_Rapido.
        ' A non-numeric value opens frm_Pedidos, and any other number opens no screen.
        Dim X_Tela_Abrir As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_TELA_PEDIDO_PENDENTE_ABRIR", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

        ' frm_Nome is set to CHAMOU_CADASTRO before any of the order forms is shown.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(X_Tela_Abrir) Then

          Select Case X_Tela_Abrir
            Case 0 'FORM PADRÃO

              ' Disposing the default form instance first means that the next reference to it,
              ' inside CentraMDIFilho, gets a new instance rather than the one already open.
              If frm_Pedidos.IsDisposed = False Then

                frm_Pedidos.Dispose()

              End If

              CentraMDIFilho(frm_Principal, frm_Pedidos, 0)

            Case 1 'FORM DE BALCÃO

              If frm_Pedidos_Balcao.IsDisposed = False Then

                frm_Pedidos_Balcao.Dispose()

              End If

              CentraMDIFilho(frm_Principal, frm_Pedidos_Balcao, 0)

            Case 2 'FORM RAPIDO

              If frm_Pedidos_Rapido.IsDisposed = False Then

                frm_Pedidos_Rapido.Dispose()

              End If

              CentraMDIFilho(frm_Principal, frm_Pedidos_Rapido, 0)

          End Select

        Else

          ' Same new-instance step for the fallback when the configured screen is not numeric.
          frm_Pedidos.Dispose()

          CentraMDIFilho(frm_Principal, frm_Pedidos, 0)

        End If

      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception

      ' Any exception raised in the steps above ends here. It is reported through
      ' Procedures.Trata_Erros with its message and this method's name, and no row cleanup runs on
      ' this path.
      Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, (Me.Name), Nothing)

    End Try

  End Sub

End Class
