' Turns the quote shown on this counter-quote form into a sales order. Gera_Pedido first saves and
' validates the screen, then copies the quote's products and services into
' TMP_IMPORTAR_LANCAMENTOS under the current user's code. Next it inserts an order header from the
' TBL_ORCAMENTOS row and walks the staged rows to write order items or order services, with CFOP
' and tax rates resolved row by row. It then marks the quote, adds the form's discount, freight
' and other charges to the header, runs the total, apportionment and tax routines, and opens the
' order screen configured for the company and branch. The staging table, lbl_Cod, txt_Cliente and
' the order code read after the header insert are shared by every step, so the steps have to run
' in this order.
Imports Mivorio.Empresarial.Entities.Fiscais
Imports Mivorio.Empresarial.Entities.FaturamentoBase
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Materiais

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every exit before the confirmation leaves the database untouched, except the Gravar call.
    ''' After the user says Yes, the work is done by a series of separate CnBanco.Execute
    ''' statements. An abort inside the row loop deletes the order rows already written. Aborts at
    ''' other points only call Loading_Fim and return.
    ''' </summary>
    Private Sub Gera_Pedido()
        Try
            ' lbl_Cod holds the quote code, and it is concatenated directly into nearly every SQL
            ' statement below, so anything non-numeric, including an empty label, stops here
            ' before any query runs.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' A quote that IsLancamentoMesclado reports as merged is refused before any save or
            ' lookup happens.
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Gerar Pedido.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
            ' While the edit button is disabled, the screen is saved with Gravar(0) and reloaded.
            ' This way the INSERT…SELECT copies below read the same products and services the user
            ' sees, not the last stored version.
            If Not btn_Editar.Enabled Then
                '-----------------------------------------------------------------
                '-----GRAVA O LANCAMENTO ATUAL PARA GERAR OS ITENS CORRETAMENTE---
                '-----------------------------------------------------------------
                Me.Gravar(0)
                ' Codigo_Pesquisado is set to the quote code right before Localizar. The end of
                ' the method uses the same pairing to reload the quote after the order exists.
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Me.Localizar()
            End If
            ' Neither check exits by itself; each only sets an icon on the shared ErrorProvider.
            ' This lets both missing fields be flagged at once before the check on the next lines.
            ' Vendor and customer are needed later: the vendor code goes into each item and
            ' service row, and the customer code drives the state lookup and the supplier join.
            If Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Pedido o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Cliente.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Pedido o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Any error marked on this form's controls, from these two checks or from earlier
            ' field validation, blocks the order and moves focus to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                ' The permission check runs only when the status field holds a number. A blank
                ' status skips it, and the quote continues without consulting
                ' TBL_STATUS_ORDEM_SERVICO.
                If IsNumeric(txt_Status_Situacao.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Orçamento."
                    Application.DoEvents()
                    ' X_PERMITIR_GERAR_PEDIDO of the quote's status row is converted with CBool.
                    ' False stops generation, and any other truthy value lets it continue.
                    If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_PEDIDO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")) = False Then
                        MsgBox("Situação do Lançamento não Permite Gerar Pedido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If
            ' The tax rates are kept as Strings although they start from the number 0. Later, each
            ' one goes through CDbl and then Replace of comma by dot before being written into
            ' SQL. For example, "18,5" becomes 18.5, which on a comma-decimal culture prints as
            ' "18,5" and is sent as 18.5.
            Dim Al_ICMS As String = 0
            Dim Al_COFINS As String = 0
            Dim Al_PIS As String = 0
            Dim Al_ICMS_SUBST As String = 0
            ' The ICMS reduction percentage is declared once, outside the row loop, and
            ' Validar_Reducao receives its current value as an argument. So on a row without
            ' tax-grid data, the value passed in is the one left by the previous row.
            Dim Percentual_Reducao As String = 0
            Dim Percentual_MVA As String = 0
            ' CD_CME and DS_CME hold the CFOP code and description for the row being processed.
            ' They live outside the loop and are overwritten by each lookup that applies to the
            ' row, from the staging table, the material record or the tax grid.
            Dim CD_CME As String
            Dim DS_CME As String
            '-----------------------------------------------------------------
            '-----VARIÁVEIS NECESSÁRIAS PARA VALIDAÇÃO DE CFOP DE DENTRO E FORA DO ESTADO-----
            '-----------------------------------------------------------------
            Dim UF As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
            ' The customer's state, read from SEL_CLIENTES, is compared with this branch state
            ' taken from the main form's status bar. Equal states select the CD_CME_DUF/DS_CME_DUF
            ' columns and different states select CD_CME_FUF/DS_CME_FUF. For example, customer
            ' "SP" with branch "SP" uses the DUF pair, and customer "RJ" uses the FUF pair.
            Dim UF_Filial As String = frm_Principal.st_UF.Text
            Dim CD_CME_Origem As String = ""
            Dim DS_CME_Origem As String = ""
            ' These flags record whether the quote had products and whether it had services. Only
            ' when both are True is the user asked whether to split them into separate orders.
            Dim Var_Itens As Boolean = False
            Dim Var_Servicos As Boolean = False
            Dim Var_Separar_Itens_Servicos As Boolean = False
            Dim CD_Status As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Pedido Vinculado com o Orçamento Atual."
            Application.DoEvents()
            ' Despite its name, this variable receives the CD_PEDIDO of an order already linked to
            ' the quote. Any numeric result means an order exists, so this path generates at most
            ' one order per quote.
            Dim Max_Orc_Itens As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_PEDIDOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
            If IsNumeric(Max_Orc_Itens) Then
                MsgBox("Orçamento já Vinculado ao Pedido de Venda Nr: " & Max_Orc_Itens, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                '-----------------------------------------------------------------
                '-----FINALIZA O LOADING
                '-----------------------------------------------------------------
                Call Loading_Fim(False)
                Exit Sub
            End If
            '-----------------------------------------------------------------
            '-----CONFIRMA GERAÇÃO DO PEDIDO
            '-----------------------------------------------------------------
            If MsgBox("Confirma Gerar Pedido do Orçamento Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Only this user's staging rows are cleared, so rows left by an earlier run are
                ' not copied into the new order, while rows of other users working at the same
                ' time stay untouched.
                CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Itens."
                Application.DoEvents()
                ' Products are staged only when TBL_ORCAMENTOS_ITENS has rows for the quote. The
                ' copy reads the SEL_ORCAMENTOS_ITENS view and keeps each CD_ITEM. CD_LANCAMENTO
                ' gets the quote code and CD_IMPORTACAO gets the view's CD_ORCAMENTO, so for this
                ' quote both hold the same number.
                If Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Cod.Text) > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                    Application.DoEvents()
                    Var_Itens = True
                    ' The product copy does not fill X_SERVICO. The loop later tests X_SERVICO =
                    ' False to send a staged row to TBL_PEDIDOS_ITENS.
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,         CD_CME, DS_CME, PR_COMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, CD_IMPORTACAO, AL_ICMS, AL_IPI, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_ALMOXARIFADO, CD_LOTE, VL_FCP_ICMS, CD_TABELA_PRECO, PR_REDUCAO_ST, AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_LARGURA_ITEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)" & _
                             "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", CD_CME, DS_CME, PR_COMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, PR_DESCONTO, CD_ORCAMENTO,  AL_ICMS, AL_IPI, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_ALMOXARIFADO, CD_LOTE, VL_FCP_ICMS, CD_TABELA_PRECO, PR_REDUCAO_ST, AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_LARGURA_ITEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                End If
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviços."
                Application.DoEvents()
                ' Services share the same staging columns as products: CD_SERVICO is stored in
                ' CD_MATERIAL and DS_SERVICO in DS_MATERIAL. The unit is fixed to 'UN' and
                ' X_SERVICO is set to 1, which the loop uses to route the row to
                ' TBL_PEDIDOS_SERVICOS instead of TBL_PEDIDOS_ITENS.
                If Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & lbl_Cod.Text) > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                    Application.DoEvents()
                    Var_Servicos = True
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,         CD_CME, DS_CME, PR_COMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS, CD_TABELA_PRECO, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)" & _
                             "SELECT                                " & lbl_Cod.Text & ", CD_ORCAMENTO,  CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", CD_CME, DS_CME, PR_COMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, DS_SERVICO,  'UN',        1,         DS_OBS, CD_TABELA_PRECO, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                End If
                frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços do Orçamento."
                Application.DoEvents()
                ' One count over the staging table covers both copies. If a quote has neither
                ' products nor services, nothing after this point runs, and no order header is
                ' created.
                If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                    MsgBox("Nenhum Produto / Serviço Informado no Orçamento Atual!" & _
                           vbNewLine & "Pedido não pode ser Gerado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    '-----------------------------------------------------------------
                    '-----FINALIZA O LOADING
                    '-----------------------------------------------------------------
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                ' Stock validation runs only when the X_Valida_Estoque_Gerar_Pedido setting is on.
                ' On a False result the method returns here, after the staging rows are written
                ' but before any order row exists.
                If X_Valida_Estoque_Gerar_Pedido = True Then
                    If Validar_Estoque_Gerar_Lancamentos_Automaticos(0, Me, lbl_Cod.Text) = False Then Exit Sub
                End If
                ' With only products or only services, there is nothing to split, and
                ' Var_Separar_Itens_Servicos stays False. Everything then goes into a single
                ' order.
                If Var_Itens = True And Var_Servicos = True Then
                    If MsgBox("Deseja Gerar Lançamentos Separados para Produtos / Serviços?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Var_Separar_Itens_Servicos = True
                    End If
                End If
                '-----------------------------------------------------------------
                '-----AJUSTA NÚMERO DOS ITENS CASO O ORÇAMENTO SEJA APAGADO NO MENIO DO NÚMERO DE ITENS
                '-----------------------------------------------------------------
                Call Ajusta_NrItens()
                '-----------------------------------------------------------------
                '-----MOVIDO PARA ANTES PARA CONFIRMAR CONFIGURAÇÕES PARA ONDE VAI IR O STATUS
                '-----------------------------------------------------------------
                frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
                Application.DoEvents()
                ' The initial order status comes from the first step (CD_ITEM = 1) of the
                ' company's billing flowchart when one exists. Otherwise it comes from a
                ' TBL_STATUS_GLOBAL row with CD_STATUS greater than zero. A non-numeric result
                ' falls back to "1".
                Dim CD_Status_Pedido As String = ""
                If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                    frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
                    Application.DoEvents()
                    CD_Status_Pedido = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
                Else
                    frm_Principal.st_Status.Text = "Buscando Status."
                    Application.DoEvents()
                    CD_Status_Pedido = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")
                End If
                If Not IsNumeric(CD_Status_Pedido) Then
                    CD_Status_Pedido = "1"
                End If
                frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Pedido."
                Application.DoEvents()
                ' The header is built by INSERT…SELECT from the quote row, with these changes:
                ' CD_ENTIDADE becomes CD_CLIENTE, the status chosen above is used, and the origin
                ' is the literal 18. Both user columns get the current user. DS_IMPOSTOS and
                ' DS_VALIDADE are fixed texts and VL_COTACAO is 0. A missing delivery date is
                ' replaced by the issue date through the CASE.
                CnBanco.Execute("INSERT INTO dbo.TBL_PEDIDOS(CD_EMPRESA, CD_FILIAL,     CD_STATUS,      CD_ORIGEM_DADOS, CD_CLIENTE,  CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR,     CD_USUARIO,              CD_USUARIOAT,        DS_IMPOSTOS, DS_OBS, DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA,                                                       DS_ATENCAO, VL_TOTAL, NR_ITENS, VL_COTACAO, VL_SERVICOS, VL_MATERIAIS, CD_ORCAMENTO, CD_VENDEDOR_INDICADOR,NR_ITEM_ENDERECO_ENTREGA_NF, CD_OBRA, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO) " &
                               "SELECT						 CD_EMPRESA, CD_FILIAL, " & CD_Status_Pedido & ", 18,              CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 'Inclusos',   DS_OBS, '10 Dias',   DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, CASE WHEN DT_ENTREGA IS NULL THEN DT_EMISSAO ELSE DT_ENTREGA END, DS_ATENCAO, VL_TOTAL, NR_ITENS, 0,          VL_SERVICOS, VL_MATERIAIS, CD_ORCAMENTO, CD_VENDEDOR_INDICADOR,NR_ITEM_ENDERECO_ENTREGA_NF, CD_OBRA, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO FROM dbo.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                ' The statement after the status update reads the new order code with
                ' Busca_Identity on TBL_PEDIDOS. It must come directly after the header insert so
                ' the code belongs to that insert. Every item, service, serial-number and rollback
                ' statement below is keyed by it.
                frm_Principal.st_Status.Text = "Aguarde Gerando Itens."
                Application.DoEvents()
                '-----------------------------------------------------------------
                '-----BUSCA O ÚLTIMO PEDIDO CADASTRADO
                '-----------------------------------------------------------------
                Dim Codigo_Pedido As Long = Busca_Identity("DBO.TBL_PEDIDOS")
                ' This holds the last CD_IMPORTACAO handled by the loop. Because the rows are read
                ' ordered by CD_IMPORTACAO, the header update block runs once for each distinct
                ' import code, not once per row.
                Dim Importacao_Anterior As String = ""
                '-----------------------------------------------------------------
                '-----VERIFICA SE A BUSCA RETORNOU ALGUM VALOR E VALIDA
                '-----------------------------------------------------------------
                If IsNumeric(Codigo_Pedido) Then
                    '-----------------------------------------------------------------
                    '-----CRIA O RECORDSET
                    '-----------------------------------------------------------------
                    Dim RS1 As New ADODB.Recordset
                    Dim SQL As String
                    ' RS is a separate recordset, reopened for each row that needs the CFOP stored
                    ' on the material. This keeps that query from disturbing the cursor the loop
                    ' walks.
                    Dim RS As New ADODB.Recordset
                    RS.ActiveConnection = CnBanco
                    RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' RS2 and RS1 refer to the same Recordset object. Opening RS1 also opens RS2,
                    ' MoveNext on RS2 advances the row read through RS1.Fields, and
                    ' RS2.RecordCount counts the staged rows.
                    Dim RS2 As ADODB.Recordset = RS1
                    RS2.ActiveConnection = CnBanco
                    RS2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The loop reads only this user's staging rows, in CD_IMPORTACAO order.
                    ' X_SERVICO decides the route of each row, and DS_MATERIAL is used in the
                    ' error messages.
                    SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS1, SQL)
                    SQL = ""
                    '-----------------------------------------------------------------
                    '-----VERIFICA SE EXISTEM LANÇAMENTOS A SERAM GRAVADOS
                    '-----------------------------------------------------------------
                    If RS2.RecordCount > 0 Then
                        ' Products and services are numbered separately in the new order, each
                        ' from 1. For example, staged rows in the order product, service, product
                        ' become items 1 and 2 in TBL_PEDIDOS_ITENS and service 1 in
                        ' TBL_PEDIDOS_SERVICOS.
                        Dim Prox_Item_Ped As Integer = 1
                        Dim Prox_Item_Ped_Ser As Integer = 1
                        RS2.MoveFirst()
                        Do While Not RS2.EOF
                            ' This receives the tax-grid data for the row's material, or Nothing.
                            ' It is declared inside the loop and assigned on every pass before it
                            ' is read.
                            Dim _DadosGradeTributariaItem As Mivorio.Empresarial.Entities.Materiais.DadosGradeTributariaItem
                            ' For product rows, the CFOP is first taken from the staged row
                            ' itself, matched by material, import code, item and user. The
                            ' material record is consulted only when that value is not numeric.
                            If RS1.Fields("X_SERVICO").Value = False Then
                                '-----------------------------------------------------------------
                                '-----SE NÃO FOR SERVIÇO BUSCA O CFOP CADASTRADO NO PRODUTO
                                '-----------------------------------------------------------------
                                CD_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & RS1.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & RS2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RS1.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                DS_CME = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & RS1.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & RS2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RS1.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                ' A blank or NULL CD_CME in the staged row sends the lookup to the
                                ' material record, where the column pair is chosen by comparing UF
                                ' with UF_Filial.
                                If Not IsNumeric(CD_CME) Then  '-----VALIDA SE O CFOP NÃO EXISTE
                                    '-----------------------------------------------------------------
                                    '-----BUSCA O CFOP CADASTRADO NO PRODUTO
                                    '-----------------------------------------------------------------
                                    With RS
                                        ' A State value of 1 means the recordset is open, so a
                                        ' cursor left open by a previous row is closed before the
                                        ' material query is reopened.
                                        If .State = 1 Then .Close()
                                        SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & RS1.Fields("CD_MATERIAL").Value & ")"
                                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                                        SQL = ""
                                        If UF = UF_Filial Then
                                            ' A NULL CFOP column becomes an empty string, which
                                            ' fails the IsNumeric check later and makes the order
                                            ' get rolled back for this product.
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                CD_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                CD_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                DS_CME = .Fields("DS_CME_DUF").Value
                                            Else
                                                DS_CME = ""
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                CD_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                CD_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                DS_CME = .Fields("DS_CME_FUF").Value
                                            Else
                                                DS_CME = ""
                                            End If
                                        End If
                                        '-----------------------------------------------------------------
                                        '-----FECHA O RECORDSET
                                        '-----------------------------------------------------------------
                                        .Close()
                                    End With
                                End If
                            End If
                            ' When products and services stay in one order, a service row takes
                            ' its CFOP from its material record using the same state rule. When
                            ' they are split, service rows are not resolved here; the services are
                            ' written later by Gera_Pedidos_Servicos.
                            If Var_Separar_Itens_Servicos = False Then
                                If RS1.Fields("X_SERVICO").Value = True Then
                                    '-----------------------------------------------------------------
                                    '-----SE FOR SERVIÇO BUSCA O CFOP  TAMBÉM SERVIÇO QUANDO VAR_SEPARAR_ITENS_SERVICOS = FALSE -----> MESMO LANÇAMENTO
                                    '-----------------------------------------------------------------
                                    With RS
                                        If .State = 1 Then .Close()
                                        SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & RS1.Fields("CD_MATERIAL").Value & ")"
                                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, SQL)
                                        SQL = ""
                                        If UF = UF_Filial Then
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                CD_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                CD_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                DS_CME = .Fields("DS_CME_DUF").Value
                                            Else
                                                DS_CME = ""
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                CD_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                CD_CME = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                DS_CME = .Fields("DS_CME_FUF").Value
                                            Else
                                                DS_CME = ""
                                            End If
                                        End If
                                        '-----------------------------------------------------------------
                                        '-----FECHA O RECORDSET
                                        '-----------------------------------------------------------------
                                        .Close()
                                    End With
                                    ' A service without a numeric CFOP aborts the whole order. The
                                    ' deletes run child tables first, then the header, all keyed
                                    ' by the new order code, and each statement passes it as a
                                    ' parameter.
                                    If Not IsNumeric(CD_CME) Then
                                        MsgBox("Natureza do Estoque do Serviço: " & RS2.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & _
                                               "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                        Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                        Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                        Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                        ' Closing RS2 also closes RS1, because both names point to
                                        ' the same recordset.
                                        RS2.Close()
                                        RS1 = Nothing
                                        '-----------------------------------------------------------------
                                        '-----FINALIZA O LOADING
                                        '-----------------------------------------------------------------
                                        Call Loading_Fim(False)
                                        Exit Sub
                                    End If
                                End If
                            End If
                            ' The ICMS rate is first read from the staged row when the row has a
                            ' numeric import code. Otherwise it starts at "0,00". For products
                            ' that have tax-grid data, the grid further down can replace it.
                            If IsNumeric(RS2.Fields("CD_IMPORTACAO").Value) Then
                                '-----------------------------------------------------------------
                                '-----RECUPERA A AL_ICMS
                                '-----------------------------------------------------------------
                                Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RS2.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & RS1.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                            Else
                                '-----------------------------------------------------------------
                                '-----INFORMA A AL_ICMS PARA OS PEDIDOS GERADOS SEM EMISSAO
                                '-----------------------------------------------------------------
                                Al_ICMS = "0,00"
                            End If
                            ' The INSS, IRRF and CSLL rates and the PIS and COFINS rates are reset
                            ' on every row. This way a value set for an earlier row does not carry
                            ' into the next one. Get_Aliquota_Impostos later fills the service
                            ' rates that are written from Aliquota_IRRF, Aliquota_INSS and
                            ' Aliquota_CSLL.
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                            Al_COFINS = 0
                            Al_PIS = 0
                            ' The tax-grid lookup is built for each row from the business context
                            ' and the number in txt_Codigo. It is queried with the row's
                            ' CD_MATERIAL, and the result is used only for product rows.
                            Dim _BuscaGradeTributariaServico = New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(_contexto, Faturamento.OrigemPagamento.RecebimentoManual, CInt(txt_Codigo.Text), Nothing)
                            Dim _CmeSaida As Integer?
                            _DadosGradeTributariaItem = _BuscaGradeTributariaServico.Buscar(RS1.Fields("CD_MATERIAL").Value)
                            If Not IsNothing(_DadosGradeTributariaItem) AndAlso RS1.Fields("X_SERVICO").Value = False Then
                                ' CodigoCmeSaida is a nullable Integer. When it is Nothing, the
                                ' comparison "_CmeSaida > 0" yields Nothing, which If treats as
                                ' False, so the CFOP found earlier stays. A positive value
                                ' replaces both code and description.
                                _CmeSaida = _DadosGradeTributariaItem.CodigoCmeSaida
                                If _CmeSaida > 0 Then
                                    CD_CME = _CmeSaida
                                    DS_CME = _DadosGradeTributariaItem.DescricaoCmeSaida
                                End If
                                ' From the grid, a product row takes its ICMS reduction, ST
                                ' reduction, MVA margin, ICMS rate and substitute ICMS rate. PIS
                                ' and COFINS replace the zero defaults only when the grid gives a
                                ' positive value.
                                Percentual_Reducao = _DadosGradeTributariaItem.PercentualReducaoIcms
                                prReducaoIcmsSt = _DadosGradeTributariaItem.PercentualReducaoIcmsSt
                                Percentual_MVA = _DadosGradeTributariaItem.MargemSituacaoTributaria
                                Al_ICMS = _DadosGradeTributariaItem.AliquotaIcms
                                Al_ICMS_SUBST = _DadosGradeTributariaItem.AliquotaIcmsSubstituto
                                If _DadosGradeTributariaItem.AliquotaPis > 0 Then
                                    Al_PIS = _DadosGradeTributariaItem.AliquotaPis
                                End If
                                If _DadosGradeTributariaItem.AliquotaCofins > 0 Then
                                    Al_COFINS = _DadosGradeTributariaItem.AliquotaCofins
                                End If
                            Else
                                ' Without grid data, or for a service row, the reduction comes
                                ' from Validar_Reducao for the material, and the MVA margin and
                                ' substitute ICMS are set to zero.
                                Percentual_Reducao = Validar_Reducao(Me, RS1.Fields("CD_MATERIAL").Value, Percentual_Reducao)
                                Percentual_MVA = 0
                                Al_ICMS_SUBST = 0
                            End If
                            ' This final check covers every row that reaches it. A missing product
                            ' CFOP triggers the same child-first rollback of the partly built
                            ' order, and the user is pointed to the product registration menu.
                            If Not IsNumeric(CD_CME) Then
                                MsgBox("Natureza do Estoque do Produto: " & RS2.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & _
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?", Codigo_Pedido)
                                RS2.Close()
                                RS1 = Nothing
                                '-----------------------------------------------------------------
                                '-----FINALIZA O LOADING
                                '-----------------------------------------------------------------
                                Call Loading_Fim(False)
                                Exit Sub
                            End If
                            ' Product rows go to TBL_PEDIDOS_ITENS. The row is selected from
                            ' staging by user and CD_ITEM, and it gets the order code, the next
                            ' product number, the form's vendor, the resolved CFOP, and the rates
                            ' computed above with dots as decimal separators.
                            If RS1.Fields("X_SERVICO").Value = False Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                ' The IBS/CBS tax class found for the CFOP fills the last two
                                ' columns through FormatarTexto. With the null-conditional
                                ' operator, a class that is Nothing passes Nothing for both codes
                                ' instead of raising an error.
                                Dim ClassificacaoTributaria = ObterClassificacaoTributaria(CD_CME)

                                '-----------------------------------------------------------------
                                '-----GRAVA OS PRODUTOS NO NOVO LANÇAMENTO
                                '-----------------------------------------------------------------
                                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS (CD_PEDIDO,              CD_ITEM,         CD_VENDEDOR,                                       CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, NR_QUANTIDADE,     AL_ICMS,                                   AL_PIS,                                     AL_COFINS,                                   Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                     PR_REDUCAO,                                   AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DT_ATUALIZACAO, CD_LOTE, CD_ALMOXARIFADO, VL_FCP_ICMS,     CD_TABELA_PRECO, NR_ITEM_ORDEM_COMPRA,                            PR_REDUCAO_ST, AL_FCP, AL_FCP_ST,                          NR_COMPRIMENTO,                          NR_ALTURA,                          NR_INDICE_PESO,                          NR_ESPESSURA,                          NR_LARGURA,                          NR_QUANTIDADE_METRAGEM, NR_LARGURA_ITEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS,                                            CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" & _
                                     "SELECT                         " & Codigo_Pedido & ", " & Prox_Item_Ped & ", " & txt_Vendedor.Text & ", TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CD_CME & ", '" & Replace(DS_CME, "'", "''") & "', CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_EMBALAGEM, NR_QUANTIDADE, " & Replace(CDbl(Al_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(Al_ICMS_SUBST), ",", ".") & ", " & Replace(CDbl(Percentual_MVA), ",", ".") & ", " & Replace(CDbl(Percentual_Reducao), ",", ".") & _
                                             String.Format(", AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, GETDATE()     , CD_LOTE, CD_ALMOXARIFADO, VL_FCP_ICMS, CD_TABELA_PRECO, TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL_FORNECEDOR, PR_REDUCAO_ST, AL_FCP, AL_FCP_ST, TMP_IMPORTAR_LANCAMENTOS.NR_COMPRIMENTO, TMP_IMPORTAR_LANCAMENTOS.NR_ALTURA, TMP_IMPORTAR_LANCAMENTOS.NR_INDICE_PESO, TMP_IMPORTAR_LANCAMENTOS.NR_ESPESSURA, TMP_IMPORTAR_LANCAMENTOS.NR_LARGURA, TMP_IMPORTAR_LANCAMENTOS.NR_QUANTIDADE_METRAGEM, NR_LARGURA_ITEM, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, {0}, {1}", FormatarTexto(ClassificacaoTributaria?.CodigoCstIbsCbs, Nothing), FormatarTexto(ClassificacaoTributaria?.CodigoClassificacaoTributaria, Nothing)) & _
                                             " FROM DBO.TMP_IMPORTAR_LANCAMENTOS LEFT JOIN TBL_MATERIAIS_FORNECEDOR ON TBL_MATERIAIS_FORNECEDOR.CD_MATERIAL = TMP_IMPORTAR_LANCAMENTOS.CD_MATERIAL AND CD_FORNECEDOR = " & txt_Cliente.Text & " WHERE TMP_IMPORTAR_LANCAMENTOS.CD_USUARIO = " & Codigo_Usuario & " AND TMP_IMPORTAR_LANCAMENTOS.CD_ITEM = " & RS1.Fields("CD_ITEM").Value)
                                ' The item insert also left-joins TBL_MATERIAIS_FORNECEDOR with
                                ' the customer code as CD_FORNECEDOR. This fills
                                ' NR_ITEM_ORDEM_COMPRA with the customer's own code for the
                                ' material, or NULL when none is registered.
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & Prox_Item_Ped & "."
                                Application.DoEvents()
                                ' Serial numbers are copied from TBL_ORDEM_SERVICO_NUMEROS_SERIE,
                                ' using the quote code as CD_ORDEM and the new item number as
                                ' CD_ITEM_ORDEM. That is why this runs before Prox_Item_Ped is
                                ' incremented.
                                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE (CD_PEDIDO,          CD_ITEM,     CD_ITEM_PEDIDO,  CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_PEDIDO)" & _
                                                "SELECT                                       " & Codigo_Pedido & ", CD_ITEM, " & Prox_Item_Ped & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & Prox_Item_Ped)
                                ' The counter advances only after both inserts for the item are
                                ' done. The volume procedure then recalculates over the order
                                ' after each product is added.
                                Prox_Item_Ped = Prox_Item_Ped + 1
                                '-----------------------------------------------------------------
                                '-----PROCEDURES PARA CÁLCULO DE VOLUME
                                '-----------------------------------------------------------------
                                CnBanco.Execute("SP_CALCULA_VOLUMES_PEDIDOS " & Codigo_Pedido & "," & Codigo_Empresa)
                            Else
                                ' Services are written here only when the user chose to keep
                                ' everything in one order. The row's CFOP and material code go to
                                ' Get_Aliquota_Impostos before the insert, and the insert reads
                                ' back the IRRF, INSS and CSLL rates.
                                If Var_Separar_Itens_Servicos = False Then
                                    Call Get_Aliquota_Impostos(CD_CME, RS1.Fields("CD_MATERIAL").Value)
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                    Application.DoEvents()
                                    '----------------------------------------------------------------------------
                                    '-----GRAVA OS SERVIÇOS DO ORÇAMENTO COM O NÚMERO DO PEDIDO CASO A OPÇÃO SEPARAR_ITENS_SERVICOS NÃO SEJA CONFIRMADA
                                    '----------------------------------------------------------------------------
                                    CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (CD_PEDIDO,              CD_ITEM,                 CD_VENDEDOR,              CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, CD_TABELA_PRECO, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)" & _
                                                "SELECT                            " & Codigo_Pedido & ", " & Prox_Item_Ped_Ser & ", " & txt_Vendedor.Text & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CD_CME & ", '" & Replace(DS_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE(),      CD_TABELA_PRECO, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO" & _
                                        " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & RS1.Fields("CD_ITEM").Value & "")
                                    ' This counter is independent of Prox_Item_Ped, so order
                                    ' services are numbered 1, 2, 3… no matter how many products
                                    ' come before them.
                                    Prox_Item_Ped_Ser = Prox_Item_Ped_Ser + 1
                                End If
                            End If

                            ' Header adjustments run when the import code changes from the one
                            ' seen before. Comparing as strings means the first numeric code
                            ' always differs from the initial empty string.
                            If IsNumeric(RS2.Fields("CD_IMPORTACAO").Value) Then
                                If Importacao_Anterior <> RS2.Fields("CD_IMPORTACAO").Value.ToString Then
                                    Importacao_Anterior = RS2.Fields("CD_IMPORTACAO").Value
                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    '-----------------------------------------------------------------
                                    '-----ATUALIZA O STATUS DO LANÇAMENTO IMPORTADO PARA PEDIDO PARA PEDIDO GERADO
                                    '-----------------------------------------------------------------
                                    If X_Finalizar_Orcamento_Gerar_Pedido = True Then
                                        ' When the setting is on, the quote is moved to status 2,
                                        ' and GravarMD5 recomputes the stored checksum for that
                                        ' row right after the update.
                                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO =  " & Importacao_Anterior)
                                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", Importacao_Anterior), "TBL_ORCAMENTOS", "")
                                    End If
                                    ' The form's discount, other charges and freight are added to
                                    ' what the header already holds, each only when positive. For
                                    ' example, a discount of "15,50" becomes 15.5 and is sent as
                                    ' "VL_DESCONTO + 15.5". These fields must hold numbers,
                                    ' because CDbl raises an error on text, and the Catch below
                                    ' reports it.
                                    If CDbl(txt_VlDesconto.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_PEDIDO = " & Codigo_Pedido)
                                    End If
                                    '-----------------------------------------------------------------
                                    '-----ATUALIZA O VL_OUTRAS DO PEDIDO
                                    '-----------------------------------------------------------------
                                    If CDbl(txt_VlOutras.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando Valor de Outras."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(txt_VlOutras.Text), ",", ".") & " WHERE CD_PEDIDO = " & Codigo_Pedido)
                                    End If
                                    '-----------------------------------------------------------------
                                    '-----ATUALIZA O VL_FRETE DO PEDIDO
                                    '-----------------------------------------------------------------
                                    If CDbl(txt_VlFrete.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando Valor do Frete."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(txt_VlFrete.Text), ",", ".") & " WHERE CD_PEDIDO = " & Codigo_Pedido)
                                    End If
                                    ' The import code, padded with spaces, is appended to the
                                    ' order's existing DS_OBS text.
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    '-----------------------------------------------------------------
                                    '-----ATUALIZA A OBS DO PEDIDO
                                    '-----------------------------------------------------------------
                                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS = DS_OBS + ' " & Importacao_Anterior & " ' WHERE CD_PEDIDO = " & Codigo_Pedido)
                                End If
                            End If
                            '-----------------------------------------------------------------
                            '-----PROCEDURES PARA CÁLCULO DE VALOR DE IMPOSTOS NA GERAÇÃO DO LANÇAMENTO AUTOMÁTICO
                            '-----------------------------------------------------------------
                            Call Regra_Calculo_Impostos(Me, Codigo_Pedido, RS1.Fields("CD_ITEM").Value, 3, False)

                            ' The line before runs the tax calculation for the row's CD_ITEM
                            ' against the new order, right after the row is written. DoEvents then
                            ' keeps the status bar and window responsive before the cursor moves
                            ' to the next staged row.
                            System.Windows.Forms.Application.DoEvents()
                            RS2.MoveNext()
                        Loop
                    End If
                    '-----------------------------------------------------------------
                    '-----FECHA O RECORDSET
                    '-----------------------------------------------------------------
                    RS2.Close()
                    ' Releasing the references after the close means the shared recordset is not
                    ' reused by a later call.
                    RS1 = Nothing
                    RS = Nothing
                    RS2 = Nothing
                End If
                '-----------------------------------------------------------------
                '-----ATUALIZA O STATUS DO LANÇAMENTO IMPORTADO PARA PEDIDO SE A OPÇÃO ESTIVER MARCADA PARA SIM
                '-----------------------------------------------------------------
                If X_Finalizar_Orcamento_Gerar_Pedido = True Then
                    ' The quote's status is set to 2 here too, this time by lbl_Cod, when the
                    ' setting is on. This covers the case where no staged row had a numeric import
                    ' code.
                    frm_Principal.st_Status.Text = "Atualizando Status do Orçamento."
                    Application.DoEvents()
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
                End If
                Dim Mensagem_Gerar_Pedido As String = "PEDIDO DE VENDA GERADO COM SUCESSO!"
                ' In the split case, Gera_Pedidos_Servicos creates the services order. A False
                ' result ends the method with the products order left as it is.
                If Var_Separar_Itens_Servicos = True Then
                    If Gera_Pedidos_Servicos() = False Then
                        '-----------------------------------------------------------------
                        '-----FINALIZA O LOADING
                        '-----------------------------------------------------------------
                        Call Loading_Fim(False)
                        Exit Sub
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Pedido Nr.: " & Codigo_Pedido & "."
                        Application.DoEvents()
                        ' If the products order ended up with no items, its header is deleted. The
                        ' message and Codigo_Pedido then switch to the code held in
                        ' Variaveis.Codigo_Pesquisado, so the screen opened later shows the
                        ' services order.
                        If Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & Codigo_Pedido) <= 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Excluindo Pedido Nr.: " & Codigo_Pedido & "."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = " & Codigo_Pedido)
                            If Variaveis.Codigo_Pesquisado > 0 Then
                                Mensagem_Gerar_Pedido = Mensagem_Gerar_Pedido & vbNewLine & "Código de Lançamento Número: " & Variaveis.Codigo_Pesquisado
                                Codigo_Pedido = Variaveis.Codigo_Pesquisado
                            End If
                        Else
                            ' When both orders exist and Variaveis.Codigo_Pesquisado is positive,
                            ' the message lists the products order first and then that code.
                            If Variaveis.Codigo_Pesquisado > 0 Then
                                Mensagem_Gerar_Pedido = Mensagem_Gerar_Pedido & vbNewLine & "Códigos de Lançamento Números: " & Codigo_Pedido & " e " & Variaveis.Codigo_Pesquisado
                            Else
                                Mensagem_Gerar_Pedido = Mensagem_Gerar_Pedido & vbNewLine & "Código de Lançamento Número: " & Codigo_Pedido
                            End If
                        End If
                    End If
                Else
                    ' With no split, the single order code is reported.
                    Mensagem_Gerar_Pedido = Mensagem_Gerar_Pedido & vbNewLine & "Código de Lançamento Número: " & Codigo_Pedido
                End If
                '-----------------------------------------------------------------
                '-----GRAVAR O HISTÓRICO DE ALTERAÇÕES POIS NÃO ESTÁ ABRINDO A TELA
                '-----------------------------------------------------------------
                Call Procedures.Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "", "GEROU PEDIDO - FUNCAO: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Me)
                ' The line before records the generation in the quote's change log. The log has to
                ' be written here because the quote screen is not reopened for editing. The
                ' quote's payment entries are then copied to the order chosen above.
                CopiarPagamentosPedidoGerado(Codigo_Pedido)
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
                Application.DoEvents()
                ' The apportionment and total procedures receive Variaveis.Codigo_Pesquisado as it
                ' stands at this point. The two tax steps that follow use Codigo_Pedido, and the
                ' header totals also use the customer code.
                CnBanco.Execute("EXEC SP_RATEIO_CUSTO_PEDIDOS " & Variaveis.Codigo_Pesquisado)
                CnBanco.Execute("EXEC SP_TOTAL_PEDIDOS " & Variaveis.Codigo_Pesquisado)
                Verifica_Regra_Impostos(Me, Codigo_Pedido, 3)
                _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", Codigo_Pedido, txt_Cliente.Text)
                '-----------------------------------------------------------------
                '-----FINALIZA O LOADING
                '-----------------------------------------------------------------
                Call Loading_Fim(False)
                ' The quote is reloaded so the form shows its new status before the success
                ' message. Codigo_Pesquisado is then set to the order code, together with
                ' frm_Nome, before the order screen opens.
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Me.Localizar()
                MsgBox(Mensagem_Gerar_Pedido, MsgBoxStyle.Information, My.Application.Info.Title)
                Variaveis.Codigo_Pesquisado = Codigo_Pedido
                If Variaveis.Codigo_Pesquisado > 0 Then
                    '-----------------------------------------------------------------
                    '-----ALTERADO PARA ABRIR A TELA DE PEDIDO DE ORÇAMENTO VINCULADA AO PEDIDO PADRÃO 31/03/2022
                    '-----------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Pedido Padrão."
                    Application.DoEvents()
                    ' NR_TELA_PEDIDO_PENDENTE_ABRIR picks the order screen for the company and
                    ' branch. 0 is frm_Pedidos, 1 is frm_Pedidos_Balcao and 2 is
                    ' frm_Pedidos_Rapido. A non-numeric value opens frm_Pedidos, and any other
                    ' number opens nothing.
                    Dim Tela_Padrao_Pedido As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_PEDIDO_PENDENTE_ABRIR", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                    Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                    If IsNumeric(Tela_Padrao_Pedido) Then
                        Select Case Tela_Padrao_Pedido
                            Case 0
                                ' The open instance is disposed first. With the default form
                                ' instance, the next reference then yields a fresh form that loads
                                ' the order from the values set above, instead of showing stale
                                ' data.
                                If Not frm_Pedidos.IsDisposed Then
                                    frm_Pedidos.Dispose()
                                End If
                                Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                            Case 1
                                If Not frm_Pedidos_Balcao.IsDisposed Then
                                    frm_Pedidos_Balcao.Dispose()
                                End If
                                Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Balcao, 0)
                            Case 2
                                If Not frm_Pedidos_Rapido.IsDisposed Then
                                    frm_Pedidos_Rapido.Dispose()
                                End If
                                Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos_Rapido, 0)
                        End Select
                    Else
                        frm_Pedidos.Dispose()
                        Call Procedures.CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                    End If
                End If
                ' The quote's checksum is recomputed once more, keyed by Importacao_Anterior, the
                ' last import code the loop handled.
                GravarMD5(String.Format("CD_ORCAMENTO = {0}", Importacao_Anterior), "TBL_ORCAMENTOS", "")
                frm_Principal.st_Status.Text = "Pronto."
            Else
                ' Answering No to the confirmation only ends the loading indicator, and nothing
                ' has been written apart from the earlier Gravar.
                Call Loading_Fim(False)
            End If
        Catch ms As Exception
            ' Any exception raised after the confirmation leaves the statements already executed
            ' in the database. This handler only reports the message with the method name.
            Call Trata_Erros(ms.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
