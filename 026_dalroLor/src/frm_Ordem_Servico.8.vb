' Turns the service order loaded on this form into a sales invoice, then opens the invoice screen
' for it. Gera_Nota_Venda checks the order, the client and the settings, and then copies the
' order's lines into DBO.TMP_IMPORTAR_LANCAMENTOS under the current user's code; which lines are
' copied depends on the service type's export setting. Between Procedures.Transacao_Iniciar and
' Transacao_Finalizar it inserts the TBL_NOTAS_FATURAMENTO header and walks the copied rows,
' resolving a CME code for each and writing invoice items or services. It also marks the order and
' any linked budgets with status 2 and runs the stock calculation. After the commit it runs the
' totals procedures, stores the invoice code on the order and reloads the form; every SQL write
' goes through Conexao_ExecutarSQL on the shared ConexaoBd.CnBanco connection.
#Region "Imports"

Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas.Permissao
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Servico.Faturamento
Imports Mivorio.Empresarial.Design.Servico.Praticagem
Imports Mivorio.Empresarial.Design.ViewModels.Estoque
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento.NotaFiscal.Importacoes
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento.OrdemServico
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento.Orcamentos
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.OrdemServico
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Utilitarios

#End Region

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ' Runs a statement on the given connection, as the other screens do with CnBanco.Execute.
    Private Sub Conexao_ExecutarSQL(ByVal Conexao As ADODB.Connection, ByVal Comando As String)
        ' Returns nothing, so callers read back what they need afterwards, such as
        ' Funcoes.Busca_Identity after the header insert. Any error raised by Execute goes up to
        ' the caller, and in Gera_Nota_Venda that is the outer Catch, which cancels the open
        ' transaction.
        Conexao.Execute(Comando)
    End Sub

#Region "Gera_Nota_Venda"

    ''' <summary>
    ''' Takes no arguments and reads everything from the form's controls and fields. Each check that
    ''' fails shows a message and leaves with Exit Sub. Failures after Transacao_Iniciar also call
    ''' Procedures.Transacao_Cancelar, so the header and rows written up to that point are undone.
    ''' </summary>
    Private Sub Gera_Nota_Venda()

        Try

            ' The manoeuvre check comes first and receives the order code exactly as it appears in
            ' lbl_Cod; a False result ends the method without any message here.
            If Not FuncoesPraticagem.ValidarGeracaoNotaManobrasOrdemServico(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' CLng followed by ToString normalises the client code, so "0042" is queried as 42. A
            ' non-numeric code becomes CD_ENTIDADE = NULL, which matches no row in SQL, so the
            ' flag is not read from any entity.
            Dim bloquearNotasVenda As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {If(IsNumeric(txt_Cliente.Text), CLng(txt_Cliente.Text).ToString(), "NULL")}", False, False)

            If bloquearNotasVenda Then
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' SQL is reused for every recordset query below and reset to String.Empty after each
            ' open; Msg first holds the grouping flag and later the success text.
            Dim SQL As String = ""
            Dim Msg As String = ""
            Dim Regra_OBS As String = ""

            ' Holds NR_FORMA_EXPORTACAO_FATURAMENTO of the service type and chooses the Select
            ' Case branch that decides which order tables are copied into the staging table. It
            ' stays 0 (both kinds in the same note) when txt_Tipo_Atendimento is not numeric.
            Dim Cfop_Servico_Entrada As Long = 0
            ' Set to True only by the product-item and raw-material copies; service and manoeuvre
            ' copies leave it False. It decides between the NF series and the NFS series further
            ' down.
            Dim Operacao_OK As Boolean

            ' Left empty unless the branch enables X_DATA_HORA_SAIDA_NF. When they are empty the
            ' header insert writes NULL into DT_SAIDA and HR_SAIDA; Dt_Hr_Entrada_NF is the one
            ' that fills HR_SAIDA.
            Dim Dt_Hr_Entrada_NF As String = ""
            Dim Dt_Saida_NF As String = ""

            Dim Cd_Serie_NF As String = ""

            ' An order without a numeric code cannot be looked up in any of the queries below,
            ' which all concatenate lbl_Cod.Text directly into SQL.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            'Salva o lançamento caso năo esteja em modo de edçăo
            If Not btn_Editar.Enabled Then
                ' Gravar(0) writes the screen to the database first, and Localizar then reloads it
                ' through Codigo_Pesquisado. All later queries read the order from the database by
                ' its code, so without this step they would miss changes that exist only on
                ' screen.
                Call Gravar(0)

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()
            End If

#Region "Verifica_Dados"

            ' Provider_Erro only marks the control and does not leave. Missing vendor and client
            ' errors are collected on the shared ErrorProvider and acted on together by
            ' Verifica_ErrorProvider below.
            If Not IsNumeric(txt_Vendedor.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Cliente.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The status rule is applied only when the status text is numeric; sitPermiteGerarNF
            ' is a form field that this method does not set.
            If IsNumeric(txt_Status_Situacao.Text) AndAlso Not sitPermiteGerarNF Then
                MsgBox("Situação Atual Da Ordem não Permite Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Plain And evaluates both IsNumeric calls, which does no harm here. When
            ' Get_Cliente_Bloqueado returns False an error is put on txt_Cliente; any other result
            ' clears that control's error with an empty message.
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then

                If Not Funcoes.Get_Cliente_Bloqueado(Me,
                                               txt_FrPagto.Text,
                                               txt_Cliente.Text) Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Ordem de Serviço Bloqueado para esse Cliente nas Vendas a Prazo.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

            '================================================================================================
            '=> VERIFICA ERRO EM ALGUM CONTROLE
            '================================================================================================
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any control still carrying an error blocks generation, and focus moves to the
                ' first control in error so the user can correct it.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The pending-balance check runs only when both form flags are on. It asks
            ' Get_Pendencias_Cliente about the client's receivables with VL_SALDO > 0; when that
            ' returns True the user may ask for credit authorisation or give up.
            If X_Valida_Pendencia_Financeira_NF Then

                If X_Exibir_Pendecia_Financeira Then
                    If Funcoes.Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0",
                                                          True, True, txt_Status_Situacao.Text) Then

                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = Microsoft.VisualBasic.MsgBoxResult.Yes Then

                            ' Stores this form's name in frm_Chamou before frm_Autoriza_Credito
                            ' opens. X_Autorizou_Credito is read right after the call returns and
                            ' decides whether generation goes on.
                            frm_Chamou = Me.Name

                            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                            '======================================================================
                            '=> VERIFICAÇĂO DE AUTORIZAÇĂO VENDA
                            '======================================================================
                            If Not X_Autorizou_Credito Then
                                Exit Sub
                            End If

                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

#End Region

#Region "Verifica Agrupamento"

            ' The loading indicator starts here, so the exit paths below call
            ' Procedures.Loading_Fim(False) before leaving; the earlier exits happen before it
            ' started.
            Call Procedures.Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."

            ' DoEvents lets the status bar text repaint during the long synchronous run; the same
            ' pair of status text and DoEvents repeats before each slow step.
            Application.DoEvents()

            ' The arguments are this method's name, the form name, the field, the table and the
            ' WHERE clause. The status read here comes from ed_Status, not from
            ' txt_Status_Situacao, which the earlier situation check used.
            Msg = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                          Me.Name,
                                          "X_AGRUPAMENTO",
                                          "TBL_STATUS",
                                          "CD_STATUS = " & If(IsNumeric(ed_Status.Text), CLng(ed_Status.Text).ToString(), "NULL"), "", "")

            If Trim(Msg) <> "" Then

                ' Msg is a String converted implicitly to Boolean, so "True" or a non-zero numeric
                ' text such as "1" means the order is grouped and generation stops; "False" or "0"
                ' goes on.
                If Msg Then

                    MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Call Procedures.Loading_Fim(False)

                    Exit Sub

                End If

            End If

#End Region

#Region "Verifica_Modelo de Nota"

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Faturamento."

            Application.DoEvents()

            ' The branch's invoicing form is read once and used far below: 0 lets service rows get
            ' a CME and be written as invoice services, and 1 makes a second invoice through
            ' Gera_Nota_Venda_Servicos. CLng raises on an empty result, and the outer Catch
            ' handles that.
            Dim NR_FORMA_FATURAMENTO_ORDEM_SERVICO As Long = CLng(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                                                          Me.Name,
                                                                                          "NR_FORMA_FATURAMENTO_ORDEM_SERVICO",
                                                                                          "TBL_EMPRESAS_FILIAIS",
                                                                                          "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", ""))

#End Region

#Region "Verifica Código da UF do Cliente"
            '================================================================================================
            '=> INICIO DO PROCESSO DE GERAÇĂO DA NOTA FISCAL
            '================================================================================================

            '================================================================================================
            '=> FAZ A BUSCA DA UF DO CLIENTE
            '================================================================================================
            Dim CD_UF_CLIENTE As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                                     Me.Name,
                                                                     "DS_UF",
                                                                     "DBO.SEL_CLIENTES",
                                                                     "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

            '================================================================================================
            '=> FAZ A BUSCA DA UF DA EMPRESA
            '================================================================================================
            Dim CD_UF_EMPRESA As String = frm_Principal.st_UF.Text

#End Region

            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."

            Application.DoEvents()

            ' Any invoice header whose CD_ORDEM_SERVICO points to this order blocks a second
            ' invoice. The header insert below sets that same column, so once an invoice exists
            ' this check stops the next run.
            Dim CD_NOTA_FAT As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                                    Me.Name,
                                                                    "CD_LANCAMENTO",
                                                                    "TBL_NOTAS_FATURAMENTO",
                                                                    "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")

            If IsNumeric(CD_NOTA_FAT) Then

                MsgBox("Ordem de Serviço já Faturada no Lançamento de Venda Nr: " & CD_NOTA_FAT, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub

            End If

#Region "Verificaçăo de Itens / Produtos já importados no Frente de Caixa PDV"

            ' Two lookups decide whether the PDV already invoiced part of this order: the NFC-e
            ' invoicing form and the coupon number under which the order was imported.
            Dim formaFaturamentoNfce = ObterFormaFaturamentoNfce()

            Dim numeroCupomFiscaOrdemServicoImportadaPdv = ObterNumeroCupomFiscalOrdemServicoImportadaPdv()

            ' With no coupon (0) both flags are True. With a coupon only the part the PDV did not
            ' take stays allowed: FormaFaturamentoNfce.Servicos leaves products allowed, and
            ' FormaFaturamentoNfce.Produtos leaves services allowed.
            Dim isPermitirFaturarProdutosOrdemServico = numeroCupomFiscaOrdemServicoImportadaPdv = 0 OrElse
                formaFaturamentoNfce = FormaFaturamentoNfce.Servicos

            Dim isPermitirFaturarServicosOrdemServico = numeroCupomFiscaOrdemServicoImportadaPdv = 0 OrElse
                formaFaturamentoNfce = FormaFaturamentoNfce.Produtos

            ' Example: coupon 1234 with FormaFaturamentoNfce.ProdutosServicos means the PDV
            ' invoiced the whole order, so nothing is left to bill here. With
            ' FormaFaturamentoNfce.Produtos only the services are copied below.
            If numeroCupomFiscaOrdemServicoImportadaPdv > 0 AndAlso formaFaturamentoNfce = FormaFaturamentoNfce.ProdutosServicos Then

                MsgBox($"Ordem de Serviço já Faturada no Frente de Caixa-PDV{vbCrLf}Cupom Nr.: {numeroCupomFiscaOrdemServicoImportadaPdv}", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Procedures.Loading_Fim(False)
                Exit Sub

            End If

#End Region

            ' DefaultButton2 makes No the default answer, and only an explicit No ends the method;
            ' this is the last point before data is written.
            If MsgBox("Confirma Gerar Nota Fiscal da Ordem de Serviço Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = Microsoft.VisualBasic.MsgBoxResult.No Then

                Call Procedures.Loading_Fim(False)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

            Application.DoEvents()

            ' Only the current user's staging rows are removed, so leftovers from this user's
            ' earlier run cannot be added to the new invoice. Rows staged by other users are not
            ' touched. This and the inserts below run before the transaction starts.
            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            If IsNumeric(txt_Tipo_Atendimento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Exportação Orçamento."

                Application.DoEvents()

                ' CLng raises when the service type has no value, and the outer Catch handles
                ' that. The number read here selects the copy branch below.
                Cfop_Servico_Entrada = CLng(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                                  Me.Name,
                                                                  "NR_FORMA_EXPORTACAO_FATURAMENTO",
                                                                  "TBL_TIPO_ATENDIMENTO",
                                                                  "CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text, "", ""))
            End If

            ' Branches and what they copy: 0 items, services and manoeuvres; 1 items and raw
            ' material; 2 items only; 3 services and manoeuvres; 4 raw material only; 5 items,
            ' services, manoeuvres and raw material. Any other value copies nothing, and the empty
            ' staging check then stops generation.
            Select Case Cfop_Servico_Entrada
                Case 0 '=> AS DUAS NA MESMA NOTA

                    If isPermitirFaturarProdutosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

                        Application.DoEvents()

                        ' Busca_Count avoids running an INSERT...SELECT that would copy nothing;
                        ' the same guard comes before every copy below.
                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            ' The column list and the SELECT list are matched by position, so any
                            ' column added must go in the same place in both. CD_LANCAMENTO
                            ' receives the order code, CD_IMPORTACAO receives CD_ORDEM and
                            ' CD_ID_ORDEM receives the order line's CD_ID. With X_Tecnico_Vendedor
                            ' on, a row's vendor is ISNULL(CD_TECNICO, form vendor): form vendor
                            ' 15 and technician NULL gives 15, and technician 7 gives 7.
                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                                "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM, CD_ALMOXARIFADO, CD_LOTE, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, " &
                                                "NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE) " &
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                                 IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                                 ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM, " &
                                                "     X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID, " &
                                                "      CD_ALMOXARIFADO, CD_LOTE, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, " &
                                                "NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If

                    End If

                    If isPermitirFaturarServicosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."

                        Application.DoEvents()

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            ' A service's CD_SERVICO is stored in CD_MATERIAL and DS_SERVICO in
                            ' DS_MATERIAL, with unit 'UN' and X_SERVICO = 1. The invoice loop
                            ' relies on X_SERVICO to send these rows to
                            ' TBL_NOTAS_FATURAMENTO_SERVICOS instead of the items table.
                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                             "(CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,             CD_VENDEDOR, " &
                                             "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, " &
                                             "DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM) " &
                                             "SELECT                                " & lbl_Cod.Text & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " &
                                              IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                              ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, " &
                                             "DS_SERVICO,  'UN',        1        , DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text)

                        End If

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ' Manoeuvres are copied by FuncoesPraticagem with the order code and
                            ' form vendor; like the services, they do not set Operacao_OK.
                            FuncoesPraticagem.ImportarOrdemServicoManobraParaNota(lbl_Cod.Text, txt_Vendedor.Text)
                        End If
                    End If

                ' Services are not copied in this branch; items and raw material are both copied
                ' only when the PDV check allowed products.
                Case 1 '=> TRANSFORMA SERVIÇO PARA PRODUTO

                    If isPermitirFaturarProdutosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

                        Application.DoEvents()

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                                "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM,  CD_ALMOXARIFADO, CD_LOTE, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, " &
                                                "NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE) " &
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                             IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                             ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                             "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM, " &
                                             "     X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                             "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID, " &
                                             "       CD_ALMOXARIFADO, CD_LOTE, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, " &
                                             "NR_CORTE, NR_DENSIDADE FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."

                        Application.DoEvents()

                        ' Raw-material rows carry fewer columns than items (no discount,
                        ' commission, IPI, currency values or dimensions), so those columns are
                        ' left to the staging table's defaults.
                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                          "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                          "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                          "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, CD_ID_ORDEM) " &
                                          "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                             IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                             ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM, " &
                                             "     X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                             "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, CD_ID FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If
                    End If

                ' Only items are copied here, and this column list leaves out CD_ALMOXARIFADO and
                ' CD_LOTE and moves DS_OBS earlier. Both lists are still kept in the same
                ' positional order.
                Case 2 '=> TRANSFORMA PRODUTO PARA SERVIÇO

                    If isPermitirFaturarProdutosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

                        Application.DoEvents()

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                                "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM, " &
                                                "NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE) " &
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                                IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                                ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM, " &
                                                "     DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID      , " &
                                                "NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If
                    End If

                ' Only services and manoeuvres are copied, so Operacao_OK stays False and the NFS
                ' series is chosen for the header.
                Case 3 '=> DUAS EM NOTAS DIFERENTES

                    If isPermitirFaturarServicosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."

                        Application.DoEvents()

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "(CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,             CD_VENDEDOR, " &
                                                "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, " &
                                                "DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM) " &
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " &
                                                IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                                ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, " &
                                                "DS_SERVICO,  'UN',        1        , DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text)

                        End If

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            FuncoesPraticagem.ImportarOrdemServicoManobraParaNota(lbl_Cod.Text, txt_Vendedor.Text)
                        End If
                    End If

                ' Raw material alone is copied, and the copy is governed by the products flag from
                ' the PDV check, not the services flag.
                Case 4 '=> GERAR NOTA DE SERVIÇO
                    If isPermitirFaturarProdutosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."

                        Application.DoEvents()

                        'nota servico
                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                          "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                          "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                          "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, CD_ID_ORDEM) " &
                                          "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                             IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                             ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM, " &
                                             "     X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                             "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, CD_ID FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If
                    End If

                ' Copies the most tables of any branch: items (without almoxarifado and lot),
                ' services, manoeuvres and raw material, each behind its own PDV flag.
                Case 5 '=> GERA NOTA DUAS NOTAS / PRODUTO PRODUTO / SERVIÇO SERVIÇO
                    'nota produto
                    If isPermitirFaturarProdutosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

                        Application.DoEvents()

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                                "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, " &
                                                "NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE) " &
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                                 IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                                 ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO, " &
                                                "PR_DESCONTO, PR_COMISSAO, AL_IPI, CD_ORDEM, " &
                                                "     X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID      , " &
                                                "NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE " &
                                                "FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If
                    End If
                    'nota servico
                    If isPermitirFaturarServicosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."

                        Application.DoEvents()

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "(CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_MATERIAL,    CD_USUARIO,             CD_VENDEDOR, " &
                                                "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, " &
                                                "DS_MATERIAL,  DS_UNIDADE, X_SERVICO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM) " &
                                                "SELECT                                " & lbl_Cod.Text & ", CD_ORDEM,      CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " &
                                                IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                                ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, AL_ISS, PR_DESCONTO, VL_DESCONTO, " &
                                                "DS_SERVICO,  'UN',        1        , DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text)
                        End If

                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            FuncoesPraticagem.ImportarOrdemServicoManobraParaNota(lbl_Cod.Text, txt_Vendedor.Text)
                        End If

                    End If

                    If isPermitirFaturarProdutosOrdemServico Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."

                        Application.DoEvents()

                        'nota servico
                        If Funcoes.Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                          "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_VENDEDOR, " &
                                          "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                          "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, CD_ID_ORDEM) " &
                                          "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " &
                                             IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) &
                                             ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORDEM, " &
                                             "     X_PROMOCAO, CD_NOME_PROMOCAO, " &
                                             "DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_OBS, CD_ID FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = " & lbl_Cod.Text)

                            Operacao_OK = True

                        End If
                    End If
            End Select

            ' Runs with the client code after all copies and before the staging rows are counted
            ' and read by the invoice loop.
            Call Procedures.Atualizar_Aliquota_ISS_Importacao_Dados(txt_Cliente.Text)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."

            Application.DoEvents()

            ' Example: an order with no lines, or a PDV coupon that excludes every copied table,
            ' leaves zero rows for this user and ends generation before any invoice header exists.
            If Funcoes.Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then '=> TRANSFERINDO OS ITENS

                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbCrLf & "Nota Fiscal não pode ser Gerada." _
                        , MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Procedures.Loading_Fim(False)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."

            Application.DoEvents()

            Cd_Serie_NF = ""

            ' Example: branch 0 with items and services sets Operacao_OK, so the NF series is
            ' used; branch 3 with services only uses the NFS series. Both come from the company
            ' and branch row of the order-service configuration.
            If Operacao_OK Then
                Cd_Serie_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                         Me.Name,
                                                         "CD_SERIE_PADRAO_NF",
                                                         "TBL_CONFIGURACOES_ORDEM_SERVICO",
                                                         "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial,
                                                         "", "")
            Else
                Cd_Serie_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                         Me.Name,
                                                         "CD_SERIE_PADRAO_NFS",
                                                         "TBL_CONFIGURACOES_ORDEM_SERVICO",
                                                         "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial,
                                                         "", "")
            End If

            ' A series that is empty or not numeric would break the unquoted header insert, so
            ' generation stops and points the user to the configuration screen.
            If Not IsNumeric(Cd_Serie_NF) Then

                MsgBox("Nota Fiscal não pode ser Gerada!" & vbCrLf &
                       "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbCrLf &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Procedures.Loading_Fim(False)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."

            Application.DoEvents()

            'DATA DE SAIDA DA NF
            Dim X_DATA_HORA_SAIDA_NF As Boolean = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                           Me.Name,
                                                           "X_DATA_HORA_SAIDA_NF",
                                                           "TBL_EMPRESAS_FILIAIS",
                                                           "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", ""))

            ' Both values are reset here; they are filled from the server clock only when the
            ' branch flag is on. CBool raises on a non-Boolean configuration value, and the outer
            ' Catch handles that.
            Dt_Saida_NF = ""
            Dt_Hr_Entrada_NF = ""

            If X_DATA_HORA_SAIDA_NF Then
                ' The exit date is formatted as yyMMdd from Busca_DataHora_Servidor(1), and the
                ' time value from Busca_DataHora_Servidor(3) is used as returned. Both are quoted
                ' into the header insert.
                Dt_Saida_NF = Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
                Dt_Hr_Entrada_NF = Funcoes.Busca_DataHora_Servidor(3)
            End If

            ' Runs before any invoice item is written. The serial-number copy below pairs the
            ' invoice's running item number with the order's CD_ITEM_ORDEM.
            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."

            Application.DoEvents()

            ' Read before the transaction opens; a DBNull result is written as NULL into NR_IE_ST,
            ' and any other value is written as quoted text.
            Dim IE_ST_Cliente = Funcoes.Get_IE_ST_Entidade(txt_Cliente.Text, CInt(Codigo_Empresa), CInt(Codigo_Filial), Me)

            ' Everything from here to Transacao_Finalizar belongs to one transaction; the failure
            ' branches and the outer Catch undo it with Transacao_Cancelar.
            If Not Procedures.Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' NR_IND_PRES comes from the invoice configuration of the current company and branch;
            ' CInt raises when it is missing.
            Dim Cd_Ind_Pres As Integer = CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                 Me.Name,
                                                 "NR_IND_PRES",
                                                 "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                                 "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial,
                                                 "", ""))

            Dim tipoFreteCliente = BuscaTipoFreteCliente(txt_Cliente.Text)

            ' The header starts with status 1 and CD_ORDEM_SERVICO linking it to the order.
            ' Decimal fields go through CDbl and then a comma-to-dot Replace, so "12,50" becomes
            ' 12.5 and then "12.5" in SQL. The observation has accents removed and single quotes
            ' doubled, while numeric codes are concatenated unquoted. CONVERT style 112 gives an
            ' 8-character text, so SUBSTRING(...,1,10) keeps all of it. CLng(txt_Carteira.Text)
            ' raises on a non-numeric portfolio.
            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " &
                    "(    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,               CD_STATUS,    CD_ORDEM_SERVICO, " &
                    "       CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                      CD_VENDEDOR, " &
                    "                 CD_USUARIO,             CD_USUARIOAT,           DT_SAIDA,                                                        HR_SAIDA, " &
                    "                                                      CD_SERIE_NF,      DT_EMISSAO,                                         DT_CADASTRO, VL_FRETE, " &
                    "                                           VL_FRETE_FOB,                                          DT_ATUALIZACAO, CD_TABELA_PRECO, " &
                    "                                                                   NR_IE_ST, " &
                    "                                                          DS_OBS, CD_TRANSPORTADOR_REDESPACHO, " &
                    "                                                                                                  CD_MOEDA, " &
                    "                                                                 VL_COTACAO, CD_VENDEDOR_INDICADOR, NR_IND_PRES,                   DT_COMPETENCIA)" &
 "VALUES " &
                    "                                 (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_Cliente.Text & ",  1, " &
                           "      " & lbl_Cod.Text & ", " & CLng(txt_Carteira.Text) & ", " & txt_FrPagto.Text & ", " & tipoFreteCliente & ", " &
                           "      " & txt_Vendedor.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                           "" & IIf(Trim(Dt_Saida_NF) <> "", "'" & Dt_Saida_NF & "'", "NULL") & ", " &
                           "" & IIf(Trim(Dt_Hr_Entrada_NF) <> "", "'" & Dt_Hr_Entrada_NF & "'", "NULL") & ", " &
                     "" & Cd_Serie_NF & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE()," &
                     "" & Replace(CDbl(txt_VlFrete_NF.Text), ",", ".") & ", " &
                     "" & Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & ", GETDATE(),  " &
                     "" & IIf(IsNumeric(txt_Tabela_Preco.Text), txt_Tabela_Preco.Text, "NULL") & ", " &
                     "" & IIf(IsDBNull(IE_ST_Cliente), "NULL", "'" & IE_ST_Cliente & "'") & "     ,'" &
                     "" & Replace(UtilitarioTexto.RemoverAcentos(txt_OBS.Text), "'", "''") & "', " &
                     "" & IIf(IsNumeric(Cd_Transportador_Redespacho), Cd_Transportador_Redespacho, "NULL") & ", " &
                     "" & If(IsNumeric(txt_Moeda.Text), txt_Moeda.Text, "NULL") & ", " &
                     $"{If(IsNumeric(MoedaCliente.Vl_Ultima_Cotacao), Replace(MoedaCliente.Vl_Ultima_Cotacao, ",", "."), "NULL")}, " &
                     "" & If(IsNumeric(txt_Vendedor_Indicador_Venda.Text), txt_Vendedor_Indicador_Venda.Text, "NULL") & "," & Cd_Ind_Pres & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10))")

            ' The identity is read right after the insert on the same connection, before any other
            ' insert could change it. cd_Nota_Fiscal keeps this code for all later writes unless
            ' the second-invoice path replaces it.
            Dim cd_Nota_Fiscal As String = Funcoes.Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' GravarMD5 is called with the same key after the writes to headers, items, orders and
            ' budgets; the header gets it again after the loop, once all updates are done.
            GravarMD5($"CD_LANCAMENTO = {cd_Nota_Fiscal}", "TBL_NOTAS_FATURAMENTO")

            Dim Item_Numero As Integer
            Dim Servico_Numero As Integer

            Dim Cd_Obra As String = ""
            Dim Ds_Obs_Item_Erro As String = ""
            Dim Rs As Recordset

            ' When no numeric invoice code comes back, the item loop is skipped, but the budget
            ' updates, stock calculation and commit below still run.
            If IsNumeric(cd_Nota_Fiscal) Then

                ' The financial discount is applied to the new header before any item exists.
                Call Procedures.Atualiza_Desconto_Financeiro(Me, X_Deduzir_Desconto_Financeiro, txt_Cliente.Text, cd_Nota_Fiscal)

                Dim Vl_Cme As String = ""
                Dim Ds_Cme As String = ""

                Dim Tb_Materiais As Recordset
                Dim Tb_Materiais_Subgrupo As Recordset
                Dim resultadoGradeTributaria As DataSet

                ' Rs and Tb_Materiais name the same Recordset object, so Rs.Fields and
                ' Tb_Materiais.Fields read the same current row. Client-side cursors make
                ' RecordCount available for the checks below.
                Tb_Materiais = New Recordset
                Tb_Materiais_Subgrupo = New Recordset

                Tb_Materiais_Subgrupo.ActiveConnection = ConexaoBd.CnBanco
                Tb_Materiais_Subgrupo.CursorLocation = CursorLocationEnum.adUseClient

                Rs = Tb_Materiais

                Rs.ActiveConnection = ConexaoBd.CnBanco
                Rs.CursorLocation = CursorLocationEnum.adUseClient

                ' Rows are ordered by CD_IMPORTACAO, the order code, so the change check near the
                ' end of the loop runs its order-level updates once for each distinct order.
                SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_ID_ORDEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS, '') AS DS_OBS FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Materiais, SQL)

                SQL = String.Empty

                If Rs.RecordCount > 0 Then

                    ' Items and services have separate counters. Example: staged rows item,
                    ' service, item become invoice items 1 and 2 and service 1.
                    Item_Numero = 1
                    Servico_Numero = 1

                    Rs.MoveFirst()

                    While Not Rs.EOF

                        ' Vl_Cme is a String that receives integers. Comparisons such as Vl_Cme =
                        ' 0 convert it implicitly, and the reset keeps a CME from carrying over to
                        ' the next row.
                        Vl_Cme = ""

                        '============================================================================
                        '=> CFOP PARA PRODUTOS (ITENS)
                        '============================================================================
                        If Tb_Materiais.Fields("X_SERVICO").Value = False Then

                            ' CME lookup for a product. First comes the tax grid's CD_CME_SAIDA.
                            ' When that is 0 the lookup uses the DUF value if the client's UF
                            ' equals the company's, otherwise the FUF value, trying in turn
                            ' TBL_MATERIAIS_CME_EMPRESA, the material's own column, its subgroup
                            ' and finally the branch. Example: grid 0, company table 0, material
                            ' column NULL and subgroup 12 gives 12. A non-NULL material column,
                            ' even 0, ends the lookup.
                            With Tb_Materiais_Subgrupo

                                If .State = 1 Then '=> FECHA O RECORDSET
                                    .Close()
                                End If

                                SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_GRADE_TRIBUTARIA, CD_SUBGRUPO" _
                                    & " FROM DBO.SEL_MATERIAIS" _
                                    & " WHERE (CD_MATERIAL = " & Tb_Materiais.Fields("CD_MATERIAL").Value & ")"

                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Materiais_Subgrupo, SQL)

                                SQL = String.Empty

                                Dim codGradeTributaria = .Fields("CD_GRADE_TRIBUTARIA").Value

                                Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_GRADE = {codGradeTributaria}")

                                If Vl_Cme = 0 Then

                                    If CD_UF_CLIENTE = CD_UF_EMPRESA Then

                                        Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {Tb_Materiais.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}")

                                        If Vl_Cme = 0 Then

                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Vl_Cme = .Fields("CD_CME_DUF").Value
                                            Else
                                                Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {Tb_Materiais_Subgrupo.Fields("CD_SUBGRUPO").Value}")
                                                If Vl_Cme = 0 Then
                                                    Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}")
                                                End If
                                            End If
                                        End If

                                    Else
                                        Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {Tb_Materiais.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}")
                                        If Vl_Cme = 0 Then
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Vl_Cme = .Fields("CD_CME_FUF").Value
                                            Else
                                                Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {Tb_Materiais_Subgrupo.Fields("CD_SUBGRUPO").Value}")
                                                If Vl_Cme = 0 Then
                                                    Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}")
                                                End If
                                            End If
                                        End If

                                    End If

                                End If

                                ' The subgroup recordset is closed after each row and reopened for
                                ' the next, which is why each pass first checks .State = 1 (open).
                                .Close()
                            End With

                            ' A CME that is empty, non-numeric or not above 0 undoes the whole
                            ' transaction, including the header already inserted. The row's
                            ' description goes into the message so the user can fix that product's
                            ' setup.
                            If Not (IsNumeric(Vl_Cme) AndAlso Convert.ToInt32(Vl_Cme) > 0) Then
                                Procedures.Transacao_Cancelar(Me)

                                MsgBox("Natureza do Estoque do Produto:  " & Rs.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" _
                                       & vbCrLf & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Rs.Close()

                                Tb_Materiais = Nothing

                                Call Procedures.Loading_Fim(False)

                                Exit Sub
                            End If

                            ' The description is looked up from TBL_CME and written next to the
                            ' code on the invoice item or service.
                            Ds_Cme = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {Vl_Cme}")
                        End If

                        '============================================================================
                        '=> CFOP PARA SERVIÇOS (ISS)
                        '============================================================================
                        If NR_FORMA_FATURAMENTO_ORDEM_SERVICO = 0 AndAlso Tb_Materiais.Fields("X_SERVICO").Value = True Then
                            ' Service rows get a CME only when the branch invoicing form is 0. The
                            ' lookup is the same as for products but without the tax-grid step:
                            ' per-company table, material column, subgroup, branch.
                            With Tb_Materiais_Subgrupo

                                If .State = 1 Then '=> FECHA O RECORDSET
                                    .Close()
                                End If

                                SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO" _
                                        & " FROM DBO.SEL_MATERIAIS" _
                                        & " WHERE (CD_MATERIAL = " & Tb_Materiais.Fields("CD_MATERIAL").Value & ")"

                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Materiais_Subgrupo, SQL)

                                SQL = String.Empty

                                If CD_UF_CLIENTE = CD_UF_EMPRESA Then
                                    Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {Tb_Materiais.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}")
                                    If Vl_Cme = 0 Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            Vl_Cme = .Fields("CD_CME_DUF").Value
                                        Else
                                            Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {Tb_Materiais_Subgrupo.Fields("CD_SUBGRUPO").Value}")
                                            If Vl_Cme = 0 Then
                                                Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}")
                                            End If
                                        End If

                                    End If
                                Else
                                    Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {Tb_Materiais.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}")
                                    If Vl_Cme = 0 Then
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            Vl_Cme = .Fields("CD_CME_FUF").Value
                                        Else
                                            Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {Tb_Materiais_Subgrupo.Fields("CD_SUBGRUPO").Value}")
                                            If Vl_Cme = 0 Then
                                                Vl_Cme = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}")
                                            End If
                                        End If

                                    End If

                                End If

                                .Close()
                            End With

                            ' Same rule as for products: no positive CME for a service cancels the
                            ' transaction and leaves.
                            If Not (IsNumeric(Vl_Cme) AndAlso Convert.ToInt32(Vl_Cme) > 0) Then
                                Procedures.Transacao_Cancelar(Me)

                                MsgBox("Natureza do Estoque do Serviço " & Rs.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" _
                                        & vbCrLf & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Rs.Close()

                                Tb_Materiais = Nothing

                                Call Procedures.Loading_Fim(False)

                                Exit Sub
                            End If

                            Ds_Cme = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {Vl_Cme}")
                        End If

                        ' ICMS rate starts from the staged row's AL_ICMS, found by import code,
                        ' item and user. It falls back to "0,00" in comma-decimal text when the
                        ' row has no numeric CD_IMPORTACAO.
                        Aliquota_ICMS = If(IsNumeric(Rs.Fields("CD_IMPORTACAO").Value),
                                            Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                                           Me.Name,
                                                                           "AL_ICMS",
                                                                           "TMP_IMPORTAR_LANCAMENTOS",
                                                                           "CD_IMPORTACAO = " & Rs.Fields("CD_IMPORTACAO").Value & " And CD_ITEM = " & Tb_Materiais.Fields("CD_ITEM").Value & " And CD_USUARIO = " & Codigo_Usuario, "", ""),
                                            "0,00")

                        ' These rates, not declared in this method, are reset for each row so one
                        ' row's values never leak into the next.
                        Aliquota_ISS = "0,00"
                        Aliquota_INSS = "0,00"
                        Aliquota_IRRF = "0,00"
                        Aliquota_CSLL = "0,00"

                        Al_COFINS = 0
                        Al_PIS = 0

                        ' Grid observations are gathered across rows into Ds_Obs_Item_Erro, and
                        ' the Contains check adds each distinct text once. Example: two products
                        ' with observation "X" give " X". The total is written to the invoice
                        ' after the commit.
                        Dim gradeTributariaItem = _gradeTributariaServico.BuscarGradeTributariaItem(Rs.Fields("CD_MATERIAL").Value)

                        Ds_Obs_Item_Erro = If(gradeTributariaItem IsNot Nothing _
                                           AndAlso Not (gradeTributariaItem.Observacoes Is Nothing) _
                                           AndAlso Not Ds_Obs_Item_Erro.Contains(gradeTributariaItem.Observacoes),
                            $" {Ds_Obs_Item_Erro} {gradeTributariaItem.Observacoes}",
                            Ds_Obs_Item_Erro)

                        If Tb_Materiais.Fields("X_SERVICO").Value = False Then
                            ' For products, the grid returned for the client, material and client
                            ' UF may replace the CME found above; this happens after the
                            ' positive-CME check. PIS and COFINS are taken only when above 0. With
                            ' no table or no rows, the ICMS rate and reduction come from
                            ' Get_Aliquota_ICMS and Validar_Reducao.
                            resultadoGradeTributaria = Funcoes.Get_Grade_Tributaria(Me, "", txt_Cliente.Text, Tb_Materiais.Fields("CD_MATERIAL").Value, CD_UF_CLIENTE, False, 0, 0)
                            If resultadoGradeTributaria.Tables.Count > 0 Then
                                If resultadoGradeTributaria.Tables(0).Rows.Count > 0 Then

                                    If IsNumeric(resultadoGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) Then
                                        Vl_Cme = resultadoGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                                        Ds_Cme = resultadoGradeTributaria.Tables(0).Rows(0)("DS_CME_SAIDA").ToString
                                    End If

                                    ' The reduction comes from gradeTributariaItem, while the
                                    ' other rates come from the dataset row.
                                    Pr_Reducao_ICMS = gradeTributariaItem.PercentualReducaoIcms

                                    Aliquota_Margem_ST = resultadoGradeTributaria.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    Aliquota_ICMS = resultadoGradeTributaria.Tables(0).Rows(0)("AL_ICMS").ToString
                                    Aliquota_ICMS_ST = resultadoGradeTributaria.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString

                                    If CDbl(resultadoGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString) > 0 Then
                                        Al_PIS = resultadoGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString
                                    End If

                                    If CDbl(resultadoGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString) > 0 Then
                                        Al_COFINS = resultadoGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString
                                    End If

                                Else
                                    Aliquota_ICMS = Get_Aliquota_ICMS(Rs.Fields("CD_MATERIAL").Value, Aliquota_ICMS)

                                    Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Rs.Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)
                                End If
                            Else
                                Aliquota_ICMS = Get_Aliquota_ICMS(Rs.Fields("CD_MATERIAL").Value, Aliquota_ICMS)

                                Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Rs.Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)
                            End If
                        End If

                        If Tb_Materiais.Fields("X_SERVICO").Value = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."

                            Application.DoEvents()

                            ' The item script is built from the invoice, item number, CME,
                            ' material and grid item, together with the tax fields set just above.
                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, GerarScriptSqlInserirDadosNotasFaturamentoItens(
                                cd_Nota_Fiscal,
                                Item_Numero,
                                Vl_Cme,
                                Ds_Cme,
                                Tb_Materiais.Fields("CD_MATERIAL").Value,
                                gradeTributariaItem))

                            GravarMD5($"CD_LANCAMENTO = {cd_Nota_Fiscal} AND CD_ITEM = {Item_Numero}", "TBL_NOTAS_FATURAMENTO_ITENS")

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & Item_Numero & "."

                            Application.DoEvents()

                            ' Serial numbers are copied from the order where CD_ITEM_ORDEM equals
                            ' the running invoice item number, so the two numberings must agree
                            ' for the right serials to follow each item.
                            Call Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE " &
                                                    "(CD_LANCAMENTO,      CD_ITEM,     CD_ITEM_NF,      CD_USUARIO,             CD_USUARIOAT, " &
                                                    "      CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_VENDA) " &
                                                    "SELECT                                 " & cd_Nota_Fiscal & ", CD_ITEM, " & Item_Numero & ", " & Codigo_Usuario & ", " & Codigo_Usuario &
                                                    ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM " &
                                                    "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & Item_Numero)

                            '========================================================================================================
                            '=> REGRA PARA VERIFICAR SE TEM ALGUMA INFORMAÇĂO ADICIONAL REF PRODUTO V1.0
                            '========================================================================================================
                            If X_Regra_OBS_Gerar_NF Then

                                ' Example: rule text "R" is added when the staged DS_OBS does not
                                ' contain it. The CASE writes "R" when DS_INFO_ADICIONAL_NFE is
                                ' NULL and "abc R" when it holds "abc".
                                Regra_OBS = Funcoes.Get_Regra_OBS_NF_Item(cd_Nota_Fiscal, Item_Numero, "", 1)

                                If Trim(Regra_OBS) <> "" Then

                                    If Tb_Materiais.Fields("DS_OBS").Value.ToString.IndexOf(Regra_OBS) < 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."

                                        Application.DoEvents()

                                        Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                                                        "SET DS_INFO_ADICIONAL_NFE = CASE WHEN DS_INFO_ADICIONAL_NFE IS NULL THEN '" & Replace(Regra_OBS, "'", "''") & "' " &
                                                                        "ELSE DS_INFO_ADICIONAL_NFE + ' " & Replace(Regra_OBS, "'", "''") & "' END " &
                                                                        "WHERE CD_LANCAMENTO = " & cd_Nota_Fiscal & " AND CD_ITEM = " & Item_Numero)

                                        GravarMD5($"CD_LANCAMENTO = {cd_Nota_Fiscal} AND CD_ITEM = {Item_Numero}", "TBL_NOTAS_FATURAMENTO_ITENS")

                                    End If

                                End If

                            End If

                            ' Runs for each item after the item row exists; the counter advances
                            ' only after all of that item's writes.
                            Lei_Transparencia_Itens(Me, "", cd_Nota_Fiscal, Item_Numero)

                            Item_Numero = Item_Numero + 1

                        Else

                            ' With any invoicing form other than 0, service rows write nothing and
                            ' Servico_Numero does not advance.
                            If NR_FORMA_FATURAMENTO_ORDEM_SERVICO = 0 Then

                                ' The IRRF, INSS and CSLL rates used in the insert below are the
                                ' values these variables hold after this call.
                                Get_Aliquota_Impostos(Vl_Cme, Tb_Materiais.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."

                                Application.DoEvents()

                                ' The service row is copied from the staged row matched by user
                                ' and CD_ITEM. VL_BASE_ISS takes VL_TOTAL, the CME is quoted with
                                ' single quotes doubled, and the rates go through CDbl and a
                                ' comma-to-dot Replace.
                                Conexao_ExecutarSQL(ConexaoBd.CnBanco, "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                                    "(CD_LANCAMENTO,          CD_ITEM,             CD_VENDEDOR, CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT, " &
                                                    "          CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, PR_DESCONTO_ITEM, " &
                                                    "VL_DESCONTO_ITEM, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS, " &
                                                    "AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, " &
                                                    "VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM) " &
                                                    "SELECT                                       " & cd_Nota_Fiscal & ", " & Servico_Numero & ", CD_VENDEDOR, " &
                                                    "CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Vl_Cme & ", '" & Replace(Ds_Cme, "'", "''") & "', NR_QUANTIDADE, " &
                                                    "VL_UNITARIO, VL_TOTAL, PR_COMISSAO, PR_DESCONTO, " &
                                                    "     VL_DESCONTO, " &
                                                    "VL_TOTAL, " &
                                                    "AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " &
                                                    "DS_MATERIAL, DS_UNIDADE, DS_OBS, " &
                                                               "GETDATE()     , VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_OBRA, CD_ID_ORDEM FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Tb_Materiais.Fields("CD_ITEM").Value & "")

                                Lei_Transparencia_Servicos(Me, "", cd_Nota_Fiscal, Servico_Numero)

                                Servico_Numero = Servico_Numero + 1

                            End If

                        End If

                        ' Volumes are recalculated after every staged row, so the header stays
                        ' current even if a later row cancels the transaction.
                        Conexao_ExecutarSQL(ConexaoBd.CnBanco, $"SP_CALCULA_VOLUMES_NOTAS_FATURAMENTO {cd_Nota_Fiscal}, {Codigo_Empresa}")

                        ' Order-level updates run only when the order code changes; because the
                        ' rows are sorted by it, one order runs them once, on its first row.
                        ' Cd_Obra keeps the last order code and is later used to store the invoice
                        ' code on the order.
                        If IsNumeric(Rs.Fields("CD_IMPORTACAO").Value) Then

                            If Cd_Obra <> Rs.Fields("CD_IMPORTACAO").Value.ToString Then

                                Cd_Obra = Rs.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."

                                Application.DoEvents()

                                Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_ORDEM_SERVICO " &
                                                "SET CD_STATUS = 2 " &
                                                "WHERE CD_ORDEM = " & Cd_Obra)

                                GravarMD5($"CD_ORDEM = {Cd_Obra}", "TBL_ORDEM_SERVICO")

                                '=> ATUALIZA DADOS NA TABELA DE NOTAS DE FATURAMENTO COM VALORES DE FRETES
                                If txt_VlFrete_NF.Text > 0 Then
                                    ' The Text is compared with 0 through implicit conversion. The
                                    ' freight written here repeats the value already in the header
                                    ' insert.
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Frete."

                                    Application.DoEvents()

                                    Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = " &
                                                        Replace(CDbl(txt_VlFrete_NF.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_Nota_Fiscal)

                                End If

                                '=> ATUALIZA DADOS NA TABELA DE NOTAS DE FATURAMENTO COM VALORES DE FRETES
                                If txtValorFreteFOB.Text > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Frete FOB."

                                    Application.DoEvents()

                                    Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE_FOB = " &
                                                        Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_Nota_Fiscal)

                                End If

                                ' The header insert has no discount column, so the discount
                                ' reaches the invoice only here, when a staged row has a numeric
                                ' CD_IMPORTACAO.
                                If txt_VlDesconto.Text > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."

                                    Application.DoEvents()

                                    Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO =  " &
                                                        Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & cd_Nota_Fiscal)

                                End If

                                Dim Ds_Obs_Nota = ""

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."

                                Application.DoEvents()

                                ' Without the plate/KM option, the order reference is appended to
                                ' DS_OBS; a NULL DS_OBS becomes a single space before the text.
                                If Not utilizaPlacaKmObsOS Then
                                    Ds_Obs_Nota = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = iif(DS_OBS IS NULL,' ', DS_OBS) + ' Importado Ordem de Servico Nr {Cd_Obra}' WHERE CD_LANCAMENTO = {cd_Nota_Fiscal}"
                                    Conexao_ExecutarSQL(ConexaoBd.CnBanco, Ds_Obs_Nota)
                                End If
                            End If

                        End If

                        Application.DoEvents()

                        Rs.MoveNext()

                    End While

                    Dim placaKm As String = ""

                    ' Runs once after the loop. An empty or NULL DS_OBS gets the plate/KM text; a
                    ' DS_OBS equal to the bare reference text (LIKE has no wildcard here) has that
                    ' text replaced; otherwise the plate/KM text is added after a line break.
                    ' Single quotes are doubled, and accents are removed only in the first case.
                    If utilizaPlacaKmObsOS Then
                        placaKm = Replace(Funcoes.BuscarPlacaKmOrdemServico(lbl_Cod.Text), "'", "''")
                        Conexao_ExecutarSQL(ConexaoBd.CnBanco, $"UPDATE TBL_NOTAS_FATURAMENTO SET DS_OBS = IIF(DS_OBS IS NULL OR DS_OBS = '', '{UtilitarioTexto.RemoverAcentos(placaKm)}', IIF((DS_OBS LIKE ' Importado Ordem de Servico Nr '), REPLACE(DS_OBS, ' Importado Ordem de Servico Nr ', '') +'{placaKm}', DS_OBS + CHAR(13)+CHAR(10) + '{placaKm}') ) WHERE CD_LANCAMENTO = {cd_Nota_Fiscal}")
                    End If

                End If

                ' Closing Rs closes Tb_Materiais as well, since they are one object; the header
                ' checksum is then recorded after all item and observation updates.
                Rs.Close()

                Tb_Materiais = Nothing
                Tb_Materiais_Subgrupo = Nothing
                Rs = Nothing

                GravarMD5($"CD_LANCAMENTO = {cd_Nota_Fiscal}", "TBL_NOTAS_FATURAMENTO")

            End If

            '================================================================================================
            '=> VERIFICA SE EXISTE ORÇAMENTO VINCULADO A ORDEM DE SERVIÇO
            '================================================================================================
            Dim Tb_Orcamento As New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."

            Application.DoEvents()

            ' Budgets are linked in both directions. First come budgets whose CD_ORDEM_SERVICO
            ' points to this order, then the budget named in the order's own CD_ORCAMENTO. A
            ' budget linked both ways is updated by both passes.
            With Tb_Orcamento

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORDEM_SERVICO = " & lbl_Cod.Text & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Orcamento, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then

                    While Not .EOF

                        If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."

                            Application.DoEvents()

                            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_ORCAMENTOS " &
                                                "SET CD_STATUS = 2 " &
                                                "WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                            GravarMD5($"CD_ORCAMENTO = {.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS")

                        End If

                        .MoveNext()

                    End While
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."

                Application.DoEvents()

                ' State 1 is the open state; the recordset must be closed before Abrir_RecordSet
                ' reuses it for the second query.
                If .State = 1 Then '=> FECHA O RECORDSET
                    .Close()
                End If

                SQL = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = " & lbl_Cod.Text & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Orcamento, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then

                    If (IsNumeric(.Fields("CD_ORCAMENTO").Value)) Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."

                        Application.DoEvents()

                        Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_ORCAMENTOS " &
                                             "SET CD_STATUS = 2 " &
                                             "WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                        GravarMD5($"CD_ORCAMENTO = {.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS")

                    End If
                End If

                .Close()
            End With

            Tb_Orcamento = Nothing

            ' Stock is calculated inside the transaction, so a False result undoes the invoice,
            ' order and budget changes together.
            If Not Procedures.Calcula_Estoque_OS(lbl_Cod.Text, Me, False, X_Valida_Estoque_Materia_Prima) Then
                Procedures.Transacao_Cancelar(Me)
                Procedures.Loading_Fim(False)
                Exit Sub
            End If

            Msg = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

            ' With form 1, a second invoice is made in the same transaction. Codigo_Pesquisado,
            ' read after Gera_Nota_Venda_Servicos returns, is treated as that invoice's code when
            ' above 0.
            If NR_FORMA_FATURAMENTO_ORDEM_SERVICO = 1 Then '=> TRANSFORMA SERVIÇO PARA PRODUTO

                If Not Gera_Nota_Venda_Servicos() Then

                    Procedures.Transacao_Cancelar(Me)
                    Procedures.Loading_Fim(False)

                    Exit Sub

                End If

                If Not Procedures.Transacao_Finalizar(Me) Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Itens Lançamento NF Nr.: " & cd_Nota_Fiscal & "."

                Application.DoEvents()

                ' This count runs after the commit. Example: invoice 900 with no items and second
                ' invoice 901 deletes header 900, and the later steps then use 901.
                If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & cd_Nota_Fiscal) <= 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento NF Nr.: " & cd_Nota_Fiscal & "."

                    Application.DoEvents()

                    Conexao_ExecutarSQL(ConexaoBd.CnBanco, "DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & cd_Nota_Fiscal)

                    If Codigo_Pesquisado > 0 Then
                        Msg = Msg & vbCrLf & "Código de Lançamento Número: " & Codigo_Pesquisado
                        cd_Nota_Fiscal = Codigo_Pesquisado
                    End If

                Else

                    If Codigo_Pesquisado > 0 Then
                        Msg = Msg & vbCrLf & "Códigos de Lançamento Números: " & cd_Nota_Fiscal & " e " & Codigo_Pesquisado
                    Else
                        Msg = Msg & vbCrLf & "Código de Lançamento Número: " & cd_Nota_Fiscal
                    End If

                End If

            Else

                ' Any form other than 1 commits a single invoice.
                If Not Procedures.Transacao_Finalizar(Me) Then
                    Exit Sub
                End If

                Msg = Msg & vbCrLf & "Código de Lançamento Número: " & cd_Nota_Fiscal

            End If

            ' Payment copying, the totals procedures and tax updates all run after the commit, so
            ' a failure in them does not undo the invoice.
            CopiarPagamentosNotaVendaGerada(cd_Nota_Fiscal)


            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."

            Application.DoEvents()

            ' The cost allocation runs before the totals for each invoice, and for the second
            ' invoice as well when form 1 produced one.
            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & cd_Nota_Fiscal)
            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "EXEC SP_TOTAL_NOTAS_FATURAMENTO " & cd_Nota_Fiscal)
            If NR_FORMA_FATURAMENTO_ORDEM_SERVICO = 1 AndAlso Codigo_Pesquisado > 0 Then
                Conexao_ExecutarSQL(ConexaoBd.CnBanco, "EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
                Conexao_ExecutarSQL(ConexaoBd.CnBanco, "EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
            End If
            Verifica_Regra_Impostos(Me, cd_Nota_Fiscal, 1)

            Call _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", cd_Nota_Fiscal, txt_Cliente.Text)

            Call Procedures.Loading_Fim(False)

            ' Writes the grid observations gathered in the loop, with accents removed, after the
            ' header totals are done.
            _repositorioFaturamento.AtualizarObservacaoNota(UtilitarioTexto.RemoverAcentos(Ds_Obs_Item_Erro), cd_Nota_Fiscal)

            Dim notaFiscalVendaServico = New NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            notaFiscalVendaServico.CalcularIRRFeCSLL(cd_Nota_Fiscal)

            '=> ATUALIZAR ORDEM DE SERVIÇO COM A NOTA DE FATURAMENTO
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Código da NF na Ordem de Serviço."

            Application.DoEvents()

            ' Uses Cd_Obra, the order code taken from the staged rows in the loop, rather than
            ' lbl_Cod.Text.
            Conexao_ExecutarSQL(ConexaoBd.CnBanco, "UPDATE DBO.TBL_ORDEM_SERVICO SET CD_LANCAMENTO_NF = " & cd_Nota_Fiscal & " WHERE (CD_ORDEM = " & Cd_Obra & ")")

            GravarMD5($"CD_ORDEM = {Cd_Obra}", "TBL_ORDEM_SERVICO")

            ' Reloads the order so the form shows its new status and invoice link before the
            ' success message.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            MsgBox(Msg, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Counts decide which screen opens: Nothing counts as 0.
            Dim itensGerados = _repositorioFaturamento.ObterItens(cd_Nota_Fiscal)
            Dim servicosGerados = _repositorioFaturamento.ObterServicos(cd_Nota_Fiscal)

            Dim qtdItensGerados = If(itensGerados IsNot Nothing, itensGerados.Count, 0)
            Dim qtdServicosGerados = If(servicosGerados IsNot Nothing, servicosGerados.Count, 0)

            ' Codigo_Pesquisado now holds the invoice code and frm_Nome is set to
            ' "CHAMOU_CADASTRO" before the invoice screen opens.
            Codigo_Pesquisado = cd_Nota_Fiscal

            cd_Nota_Fiscal = String.Empty
            Cd_Obra = String.Empty

            If (Codigo_Pesquisado > 0) Then

                frm_Nome = "CHAMOU_CADASTRO"

                ' Example: 0 items and 3 services open the NFS-e screen; 2 items with any services
                ' open the regular invoice screen through Get_Tela_Padrao(2). An instance that is
                ' still alive is disposed first so a fresh one is created.
                If (qtdServicosGerados > 0 AndAlso qtdItensGerados = 0) Then

                    If Not frm_Notas_Faturamento_NFSe.IsDisposed Then
                        frm_Notas_Faturamento_NFSe.Dispose()
                    End If

                    Call Procedures.CentraMDIFilho(frm_Principal, frm_Notas_Faturamento_NFSe)

                Else

                    If Not frm_Notas_Faturamento.IsDisposed Then
                        frm_Notas_Faturamento.Dispose()
                    End If

                    Call Procedures.Get_Tela_Padrao(2)

                End If

            End If

        Catch ex As Exception
            ' The rollback is wrapped in its own Try so that a failure while cancelling cannot
            ' hide the original exception being reported.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch

            End Try

            Dim Objtrace As New StackTrace(True)

            ' Frame 0 of the exception's trace is where it was thrown. Its file position, which
            ' reads as 0 without debug symbols, goes to Trata_Erros together with the message,
            ' this method's name and the form's type name.
            Objtrace = New StackTrace(ex, True)

            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & vbCrLf & "Linha: " & Objtrace.GetFrame(0).GetFileLineNumber.ToString, Me.GetType.Name)
        End Try

    End Sub

#End Region


End Class
