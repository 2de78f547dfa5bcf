' Turns the service order shown on this form into a sales invoice launch in the database.
' Gera_Nota_Venda first saves pending edits and runs a chain of checks: required vendor and
' client, open receivables with optional credit authorisation, status permissions, grouping,
' earlier invoicing and the PDV coupon. Any failed check exits early. It then stages the order's
' items, raw materials, services and manobras into TMP_IMPORTAR_LANCAMENTOS for the current user,
' following the export type of the attendance type. Inside a transaction it creates the
' TBL_NOTAS_FATURAMENTO header, resolves each staged row's CME and tax rates, writes note items or
' services, updates the order, linked budgets and stock, and commits. After commit it runs the
' apportionment and total procedures, links the note back to the order, and opens the invoice
' screen that fits what was written.
Imports Mivorio.Empresarial.Bibliotecas.Validadores.Fiscal
Imports Mivorio.Empresarial.BD.Conexoes
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Enumeracoes
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and reads everything from the form's controls and from settings outside
    ''' this method, such as Codigo_Usuario, Codigo_Empresa, Codigo_Filial and the X_ flags. A
    ''' failed check returns either silently or after a message box. Anything thrown is caught at
    ''' the bottom, which cancels the transaction and reports the error. lbl_Cod.Text holds the
    ''' order code and is concatenated straight into the SQL text below, so every statement depends
    ''' on it being numeric.
    ''' </summary>
    Private Sub Gera_Nota_Venda()
        Try
            ' The praticagem rule check runs before anything else, even the numeric test on the
            ' order code. When it returns False, the method leaves without showing a message of
            ' its own.
            If Not FuncoesPraticagem.ValidarGeracaoNotaManobrasOrdemServico(lbl_Cod.Text) Then
                Exit Sub
            End If
            ' Sql is reused as a scratch buffer for each recordset query and is set back to
            ' String.Empty after every use.
            Dim Sql As String = String.Empty
            Dim ds_obs_rat_nf As String = ""
            ' Defaults to 0. When the order has no numeric attendance type, the Select Case below
            ' therefore takes the Case 0 branch, which copies items, services and manobras.
            Dim X_Tipo_Exportacao_Nota As Long = 0
            Dim Msg As String
            ' Sequence number for rows written to TBL_NOTAS_FATURAMENTO_SERVICOS. It counts
            ' separately from snln, which numbers product items, so a note with two products and
            ' one service gets items 1 and 2 and service 1.
            Dim nservico As Integer
            Dim X_Serie_NF As String
            Dim X_DtSaida As String
            Dim X_HrSaida As String

            ' With no order loaded the label is not numeric, and nothing happens.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' A disabled Edit button is taken to mean the form holds unsaved changes. They are
            ' saved with Gravar(0), and the order is reloaded through Localizar using
            ' Codigo_Pesquisado. This must happen before staging, because every copy below reads
            ' the order's rows from the database, not from the form.
            If btn_Editar.Enabled = False Then
                Call Gravar(0)

                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Call Localizar()

            End If

            ' The vendor and client checks only mark their controls on the shared ErrorProvider
            ' and do not stop the method. Verifica_ErrorProvider takes the decision once, so both
            ' missing fields are flagged in the same pass.
            If Not IsNumeric((txt_Vendedor.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric((txt_Cliente.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider inspects the whole form against frm_Principal.ErrorProvider.
            ' An error still set on any other control from earlier validation also blocks
            ' generation. Seta_Foco_Erro then moves focus to a marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Existe_Pendencia_Financeira As Boolean = False

            ' The receivables check runs only when both flags are on. Get_Pendencias_Cliente looks
            ' at the client's titles with VL_SALDO > 0. If it reports pending debt, the user must
            ' agree to authorise, and the frm_Autoriza_Credito dialog must then leave
            ' X_Autorizou_Credito True. Answering No, or a refused authorisation, ends the method
            ' before anything is written.
            If X_Valida_Pendencia_Financeira_NF = True AndAlso X_Exibir_Pendecia_Financeira = True Then

                Existe_Pendencia_Financeira = Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
                If Existe_Pendencia_Financeira = True Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        frm_Chamou = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then Exit Sub
                    Else
                        Exit Sub
                    End If
                End If

            End If

            ' The situation status is optional. When it is numeric, the X_PERMITIR_GERAR_NF column
            ' of its TBL_STATUS_ORDEM_SERVICO row must convert to True. A non-numeric status skips
            ' the check entirely. Application.DoEvents lets the status-bar text paint before the
            ' blocking lookup.
            If IsNumeric((txt_Status_Situacao.Text)) Then

                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Orçamento."
                Application.DoEvents()

                If CType(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_GERAR_NF", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", ""), Boolean) = False Then
                    MsgBox("Situação do Lançamento não Permite Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            ' The loading indicator is on from here. Every exit below that shows a message box,
            ' and the No answer to the confirmation, also calls Loading_Fim(False).
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            Application.DoEvents()

            ' The grouping flag is read from TBL_STATUS using ed_Status, a different control from
            ' the situation status checked above. The Trim test comes first because an empty
            ' result cannot be converted to Boolean. An empty or False value lets generation
            ' continue.
            Dim X_Agrupamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & ed_Status.Text, "", "")

            If Not Trim(X_Agrupamento) = "" AndAlso CType(X_Agrupamento, Boolean) Then
                MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Nota Fiscal!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Faturamento."
            Application.DoEvents()

            ' NR_FORMA_FATURAMENTO_ORDEM_SERVICO of the company branch decides how services are
            ' invoiced. With 0, the loop in this method writes service rows to
            ' TBL_NOTAS_FATURAMENTO_SERVICOS. With 1, the loop skips them and
            ' Gera_Nota_Venda_Servicos is called before commit, which is why the final message may
            ' report two launch codes.
            Dim X_Forma_Faturamento As Long = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_FORMA_FATURAMENTO_ORDEM_SERVICO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim X_Grade_Tributaria_Produto As DataSet
            ' The client's UF is compared with the branch UF to choose between the DUF and FUF CME
            ' columns for every product and service row. For example, client SP with branch SP
            ' uses CD_CME_DUF, while client RJ with branch SP uses CD_CME_FUF.
            Dim X_UF_Cliente As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")
            ' The branch UF comes from the text on the main form's status bar, not from a database
            ' lookup.
            Dim X_UF_Filial As String = frm_Principal.st_UF.Text
            Dim Cd_CME As String = ""
            Dim Ds_CME As String = ""
            ' Becomes True only when item or raw-material rows are staged. It then selects the NF
            ' series instead of the NFS series, so an order that stages only services gets the
            ' services series.
            Dim X_Importacao As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Verificando Vinculo da Ordem de Serviço com Outra Nota Fiscal."
            Application.DoEvents()

            ' Any TBL_NOTAS_FATURAMENTO row already carrying this order code blocks a second note.
            ' IsNumeric lets the method continue when the lookup finds no such row and returns
            ' nothing numeric.
            Dim CdLancamentoNf = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORDEM_SERVICO = " & lbl_Cod.Text, "", "")
            If IsNumeric(CdLancamentoNf) Then
                MsgBox("Ordem de Serviço já Faturada no Lançamento de Venda Nr: " & CdLancamentoNf, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            ' The NFC-e billing form and the PDV coupon number decide which groups may still be
            ' imported. With no coupon (0), both flags are True. With coupon 57 and form Servicos,
            ' only importarServicos is True; with form Produtos, only importarProdutos is True.
            ' With form ProdutosServicos the method stops. Any other form with a coupon leaves
            ' both flags False, so nothing is staged and the empty-staging check aborts later.
            Dim formaFaturamento As FormaFaturamentoNfce = ObterFormaFaturamentoNfce()
            Dim intNumeroCupomFiscal As Integer = ObterNumeroCupomFiscalOrdemServicoImportadaPdv()

            ' In the Select Case below, importarServicos gates the copies from
            ' TBL_ORDEM_SERVICO_ITENS and TBL_ORDEM_SERVICO_MATERIA_PRIMA, and the Case 2 manobras
            ' import. importarProdutos gates the copies from TBL_ORDEM_SERVICO_SERVICOS and the
            ' Case 0 manobras import. Follow these branches when changing either flag.
            Dim importarServicos As Boolean = intNumeroCupomFiscal = 0 OrElse formaFaturamento = FormaFaturamentoNfce.Servicos
            Dim importarProdutos As Boolean = intNumeroCupomFiscal = 0 OrElse formaFaturamento = FormaFaturamentoNfce.Produtos

            If intNumeroCupomFiscal > 0 AndAlso formaFaturamento = FormaFaturamentoNfce.ProdutosServicos Then
                MsgBox(String.Format("Ordem de Serviço já Faturada no Frente de Caixa-PDV{0}Cupom Nr.: {1}", vbNewLine, intNumeroCupomFiscal), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)

                Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter cancels. Up to this point the
            ' method has only read data; the first write follows the confirmation.
            If MsgBox("Confirma Gerar Nota Fiscal da Ordem de Serviço Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' TMP_IMPORTAR_LANCAMENTOS is a staging table keyed by CD_USUARIO, so this user's
            ' leftover rows from an earlier attempt are removed first. Without this delete, those
            ' rows would become extra note lines. The staging writes happen before
            ' Transacao_Iniciar is called further down.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Exportação Orçamento."
                Application.DoEvents()
                ' NR_FORMA_EXPORTACAO_FATURAMENTO of the attendance type picks the Select Case
                ' branch below, which decides which order tables are copied into staging.
                X_Tipo_Exportacao_Nota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_FORMA_EXPORTACAO_FATURAMENTO", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text, "", "")
            End If

            ' Each branch copies whole row sets with INSERT ... SELECT from the order's SEL_
            ' views. A Busca_Count guards each copy, so an empty source issues no statement. In
            ' every copy, CD_LANCAMENTO receives the order code and CD_IMPORTACAO receives
            ' CD_ORDEM. What each case copies: 0 items, services and manobras; 1 items and raw
            ' material; 2 items and manobras; 3 services; 4 raw material; 5 items, services and
            ' raw material. Any other value copies nothing.
            Select Case X_Tipo_Exportacao_Nota

                Case 0 'Serviços e Produtos em uma Única Nota

                    If importarServicos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        ' The vendor column is built in VB. With X_Tecnico_Vendedor on, the SQL
                        ' takes each row's CD_TECNICO and falls back to the form's vendor when it
                        ' is NULL; with vendor 12 the select list contains ISNULL(CD_TECNICO, 12).
                        ' Otherwise the form's vendor literal is used for every row. The column
                        ' list and the select list must stay in the same order, field for field.
                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                    "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                    "(CD_LANCAMENTO, " &
                                    "      CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "    CD_USUARIO, " &
                                    "            CD_VENDEDOR, " &
                                    "                                                                                             " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "VL_DESCONTO, " &
                                    "PR_DESCONTO, " &
                                    "PR_COMISSAO, " &
                                    "AL_IPI, " &
                                    "CD_IMPORTACAO, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO, " &
                                    "DS_OBS, " &
                                    "CD_MOEDA, " &
                                    "VL_COTACAO, " &
                                    "VL_UNITARIO_MOEDA, " &
                                    "VL_TOTAL_MOEDA, " &
                                    "NR_ALTURA, " &
                                    "NR_COMPRIMENTO, " &
                                    "NR_ESPESSURA, " &
                                    "NR_LARGURA, " &
                                    "NR_LARGURA_ITEM, " &
                                    "NR_QUANTIDADE_METRAGEM, " &
                                    "NR_INDICE_PESO, " &
                                    "NR_CORTE, " &
                                    "NR_DENSIDADE)" &
                                "SELECT                                " &
                                        lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "VL_DESCONTO, " &
                                                "PR_DESCONTO, " &
                                                "PR_COMISSAO, " &
                                                "AL_IPI, " &
                                                "CD_ORDEM, " &
                                     "     X_PROMOCAO, " &
                                                "CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, " &
                                                "DT_FIM_PROMOCAO, " &
                                                "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, " &
                                                "NR_ALTURA, " &
                                                "NR_COMPRIMENTO, " &
                                                "NR_ESPESSURA, " &
                                                "NR_LARGURA, " &
                                                "NR_LARGURA_ITEM, " &
                                                "NR_QUANTIDADE_METRAGEM, " &
                                                "NR_INDICE_PESO, " &
                                                "NR_CORTE, " &
                                                "NR_DENSIDADE " &
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                        "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            ' Marks that product lines were staged, which later selects the NF
                            ' series instead of the NFS series.
                            X_Importacao = True

                        End If
                    End If

                    If importarProdutos Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                        Application.DoEvents()

                        ' Service rows go into the same staging table. CD_SERVICO goes into
                        ' CD_MATERIAL, DS_SERVICO into DS_MATERIAL, the unit is fixed as 'UN', and
                        ' X_SERVICO receives 1. The item loop reads X_SERVICO to send the row to
                        ' TBL_NOTAS_FATURAMENTO_SERVICOS instead of the items table. Unlike the
                        ' item copy, this copy does not set X_Importacao.
                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                    "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                    "(CD_LANCAMENTO, " &
                                    "      CD_IMPORTACAO, " &
                                    "CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "   CD_USUARIO, " &
                                    "            CD_VENDEDOR, " &
                                    "                                                                                                 " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "PR_COMISSAO, " &
                                    "AL_ISS, " &
                                    "PR_DESCONTO, " &
                                    "VL_DESCONTO, " &
                                    "DS_MATERIAL, " &
                                    " DS_UNIDADE, " &
                                    "X_SERVICO, " &
                                    "DS_OBS, " &
                                    "CD_MOEDA, " &
                                    "VL_COTACAO, " &
                                    "VL_UNITARIO_MOEDA, " &
                                    "VL_TOTAL_MOEDA)" &
                                "SELECT                                " &
                                        lbl_Cod.Text & ", CD_ORDEM, " &
                                             "     CD_ITEM, " &
                                             "CD_SERVICO, " &
                                             Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "PR_COMISSAO, " &
                                                "AL_ISS, " &
                                                "PR_DESCONTO, " &
                                                "VL_DESCONTO, " &
                                                "DS_SERVICO, " &
                                                " 'UN'," &
                                                "        1        , " &
                                                "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA " &
                                        "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " &
                                        "WHERE CD_ORDEM = " & lbl_Cod.Text)
                        End If

                        '-Gravando Itens Manobras no Servicos
                        If Busca_Count("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ' Manobra rows are imported by FuncoesPraticagem with the order code
                            ' and the form's vendor. The X_Tecnico_Vendedor choice used in the SQL
                            ' copies is not passed to it, and X_Importacao is left unchanged.
                            FuncoesPraticagem.ImportarOrdemServicoManobraParaNota(lbl_Cod.Text, txt_Vendedor.Text)
                        End If

                    End If

                    Exit Select

                ' This branch stages items and raw material, both gated by importarServicos. No
                ' rows from TBL_ORDEM_SERVICO_SERVICOS are copied here.
                Case 1 'Somente Serviços
                    If importarServicos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                    "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                    "(CD_LANCAMENTO, " &
                                    "      CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "    CD_USUARIO, " &
                                    "            CD_VENDEDOR, " &
                                    "                                                                                             " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "VL_DESCONTO, " &
                                    "PR_DESCONTO, " &
                                    "PR_COMISSAO, " &
                                    "AL_IPI, " &
                                    "CD_IMPORTACAO, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO, " &
                                    "DS_OBS, " &
                                    "CD_MOEDA, " &
                                    "VL_COTACAO, " &
                                    "VL_UNITARIO_MOEDA, " &
                                    "VL_TOTAL_MOEDA, " &
                                    "NR_ALTURA, " &
                                    "NR_COMPRIMENTO, " &
                                    "NR_ESPESSURA, " &
                                    "NR_LARGURA, " &
                                    "NR_LARGURA_ITEM, " &
                                    "NR_QUANTIDADE_METRAGEM, " &
                                    "NR_INDICE_PESO, " &
                                    "NR_CORTE, " &
                                    "NR_DENSIDADE)" &
                                "SELECT                                " &
                                        lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "VL_DESCONTO, " &
                                                "PR_DESCONTO, " &
                                                "PR_COMISSAO, " &
                                                "AL_IPI, " &
                                                "CD_ORDEM, " &
                                     "     X_PROMOCAO, " &
                                                "CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, " &
                                                "DT_FIM_PROMOCAO, " &
                                                "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, " &
                                                "NR_ALTURA, " &
                                                "NR_COMPRIMENTO, " &
                                                "NR_ESPESSURA, " &
                                                "NR_LARGURA, " &
                                                "NR_LARGURA_ITEM, " &
                                                "NR_QUANTIDADE_METRAGEM, " &
                                                "NR_INDICE_PESO, " &
                                                "NR_CORTE, " &
                                                "NR_DENSIDADE " &
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                        "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            X_Importacao = True

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                        Application.DoEvents()
                        ' Raw-material rows carry a smaller column set, with no discount,
                        ' commission, IPI, currency or dimension columns. Those staging columns
                        ' are left out of the insert. These rows do set X_Importacao, so they also
                        ' lead to the NF series.
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO, " &
                                "      CD_ITEM, " &
                                "CD_MATERIAL, " &
                                "    CD_USUARIO, " &
                                "            CD_VENDEDOR, " &
                                "                                                                                                 " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "CD_IMPORTACAO, " &
                                "X_PROMOCAO, " &
                                "CD_NOME_PROMOCAO, " &
                                "DT_INICIO_PROMOCAO, " &
                                "DT_FIM_PROMOCAO, " &
                                "DS_OBS)" &
                            "SELECT                                " &
                                     lbl_Cod.Text & ", CD_ITEM," &
                                     " CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "CD_ORDEM, " &
                                     "     X_PROMOCAO, " &
                                                "CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, " &
                                                "DT_FIM_PROMOCAO, " &
                                                "DS_OBS " &
                                        "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " &
                                        "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            X_Importacao = True

                        End If
                    End If

                    Exit Select

                ' This branch stages items and runs the manobras import, both under
                ' importarServicos; in Case 0 the manobras import sits under importarProdutos.
                Case 2 'Somente Produtos

                    If importarServicos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                    "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                    "(CD_LANCAMENTO, " &
                                    "      CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "    CD_USUARIO, " &
                                    "            CD_VENDEDOR, " &
                                    "                                                                                                 " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "VL_DESCONTO, " &
                                    "PR_DESCONTO, " &
                                    "PR_COMISSAO, " &
                                    "AL_IPI, " &
                                    "CD_IMPORTACAO, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO, " &
                                    "DS_OBS, " &
                                    "CD_MOEDA, " &
                                    "VL_COTACAO, " &
                                    "VL_UNITARIO_MOEDA, " &
                                    "VL_TOTAL_MOEDA, " &
                                    "NR_ALTURA, " &
                                    "NR_COMPRIMENTO, " &
                                    "NR_ESPESSURA, " &
                                    "NR_LARGURA, " &
                                    "NR_LARGURA_ITEM, " &
                                    "NR_QUANTIDADE_METRAGEM, " &
                                    "NR_INDICE_PESO, " &
                                    "NR_CORTE, " &
                                    "NR_DENSIDADE)" &
                                "SELECT                                " &
                                        lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "VL_DESCONTO, " &
                                                "PR_DESCONTO, " &
                                                "PR_COMISSAO, " &
                                                "AL_IPI, " &
                                                "CD_ORDEM, " &
                                     "     X_PROMOCAO, " &
                                                "CD_NOME_PROMOCAO, " &
                                                "DT_INICIO_PROMOCAO, " &
                                                "DT_FIM_PROMOCAO, " &
                                                "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, " &
                                                "NR_ALTURA, " &
                                                "NR_COMPRIMENTO, " &
                                                "NR_ESPESSURA, " &
                                                "NR_LARGURA, " &
                                                "NR_LARGURA_ITEM, " &
                                                "NR_QUANTIDADE_METRAGEM, " &
                                                "NR_INDICE_PESO, " &
                                                "NR_CORTE, " &
                                                "NR_DENSIDADE " &
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                        "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            X_Importacao = True

                        End If

                        '-Gravando Itens Manobras no Servicos
                        If Busca_Count("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            FuncoesPraticagem.ImportarOrdemServicoManobraParaNota(lbl_Cod.Text, txt_Vendedor.Text)
                        End If
                    End If

                    Exit Select

                Case 3 'Somente Serviços Sem Itens

                    ' A False importarProdutos leaves the branch at once. With a PDV coupon billed
                    ' as services, nothing is staged here, and the empty-staging check stops the
                    ' method.
                    If Not importarProdutos Then Exit Select

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                    Application.DoEvents()

                    ' Only services are staged in this branch, so X_Importacao stays False and the
                    ' NFS series from the order configuration is chosen.
                    If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                        ConexaoBd.CnBanco.Execute("INSERT INTO " &
                            "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                            "(CD_LANCAMENTO, " &
                            "      CD_IMPORTACAO, " &
                            "CD_ITEM, " &
                            "CD_MATERIAL, " &
                            "   CD_USUARIO, " &
                            "            CD_VENDEDOR, " &
                            "                                                                                                 " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "PR_COMISSAO, " &
                            "AL_ISS, " &
                            "PR_DESCONTO, " &
                            "VL_DESCONTO, " &
                            "DS_MATERIAL, " &
                            " DS_UNIDADE, " &
                            "X_SERVICO, " &
                            "DS_OBS, " &
                            "CD_MOEDA, " &
                            "VL_COTACAO, " &
                            "VL_UNITARIO_MOEDA, " &
                            "VL_TOTAL_MOEDA)" &
                        "SELECT                                " &
                                lbl_Cod.Text & ", CD_ORDEM, " &
                                     "     CD_ITEM, " &
                                     "CD_SERVICO, " &
                                     Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "PR_COMISSAO, " &
                                                "AL_ISS, " &
                                                "PR_DESCONTO, " &
                                                "VL_DESCONTO, " &
                                                "DS_SERVICO, " &
                                                " 'UN'," &
                                                "        1        , " &
                                                "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA " &
                                            "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " &
                                            "WHERE CD_ORDEM = " & lbl_Cod.Text)

                    End If

                    Exit Select

                Case 4 'Serviços Sem Itens e Produtos em uma Única Nota
                    ' Only raw material is copied in this branch; the order's items and services
                    ' tables are not read.
                    If importarServicos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                        Application.DoEvents()
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                        "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "(CD_LANCAMENTO, " &
                        "      CD_ITEM, " &
                        "CD_MATERIAL, " &
                        "    CD_USUARIO, " &
                        "            CD_VENDEDOR, " &
                        "                                                                                                 " &
                        "NR_QUANTIDADE, " &
                        "VL_UNITARIO, " &
                        "VL_TOTAL, " &
                        "DS_MATERIAL, " &
                        "DS_UNIDADE, " &
                        "CD_IMPORTACAO, " &
                        "X_PROMOCAO, " &
                        "CD_NOME_PROMOCAO, " &
                        "DT_INICIO_PROMOCAO, " &
                        "DT_FIM_PROMOCAO, " &
                        "DS_OBS)" &
                    "SELECT                                " &
                             lbl_Cod.Text & ", CD_ITEM," &
                             " CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                        "NR_QUANTIDADE, " &
                                        "VL_UNITARIO, " &
                                        "VL_TOTAL, " &
                                        "DS_MATERIAL, " &
                                        "DS_UNIDADE, " &
                                        "CD_ORDEM, " &
                             "     X_PROMOCAO, " &
                                        "CD_NOME_PROMOCAO, " &
                                        "DT_INICIO_PROMOCAO, " &
                                        "DT_FIM_PROMOCAO, " &
                                        "DS_OBS " &
                                    "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " &
                                    "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            X_Importacao = True

                        End If
                    End If

                ' Copies all three groups: items and raw material under importarServicos, and
                ' services under importarProdutos. Manobras are not imported in this branch.
                Case 5 'Serviço e Produto

                    If importarServicos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                              "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                              "(CD_LANCAMENTO, " &
                              "      CD_ITEM, " &
                              "CD_MATERIAL, " &
                              "    CD_USUARIO, " &
                              "            CD_VENDEDOR, " &
                              "                                                                                                 " &
                              "NR_QUANTIDADE, " &
                              "VL_UNITARIO, " &
                              "VL_TOTAL, " &
                              "DS_MATERIAL, " &
                              "DS_UNIDADE, " &
                              "VL_DESCONTO, " &
                              "PR_DESCONTO, " &
                              "PR_COMISSAO, " &
                              "AL_IPI, " &
                              "CD_IMPORTACAO, " &
                              "X_PROMOCAO, " &
                              "CD_NOME_PROMOCAO, " &
                              "DT_INICIO_PROMOCAO, " &
                              "DT_FIM_PROMOCAO, " &
                              "DS_OBS, " &
                              "CD_MOEDA, " &
                              "VL_COTACAO, " &
                              "VL_UNITARIO_MOEDA, " &
                              "VL_TOTAL_MOEDA, " &
                              "NR_ALTURA, " &
                              "NR_COMPRIMENTO, " &
                              "NR_ESPESSURA, " &
                              "NR_LARGURA, " &
                              "NR_LARGURA_ITEM, " &
                              "NR_QUANTIDADE_METRAGEM, " &
                              "NR_INDICE_PESO, " &
                              "NR_CORTE, " &
                              "NR_DENSIDADE)" &
                          "SELECT                                " &
                                  lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "DS_MATERIAL, " &
                                                "DS_UNIDADE, " &
                                                "VL_DESCONTO, " &
                                                "PR_DESCONTO, " &
                                                "PR_COMISSAO, " &
                                                "AL_IPI, " &
                                                "CD_ORDEM, " &
                                  "     X_PROMOCAO, " &
                                             "CD_NOME_PROMOCAO, " &
                                             "DT_INICIO_PROMOCAO, " &
                                             "DT_FIM_PROMOCAO, " &
                                             "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA, " &
                                                "NR_ALTURA, " &
                                                "NR_COMPRIMENTO, " &
                                                "NR_ESPESSURA, " &
                                                "NR_LARGURA, " &
                                                "NR_LARGURA_ITEM, " &
                                                "NR_QUANTIDADE_METRAGEM, " &
                                                "NR_INDICE_PESO, " &
                                                "NR_CORTE, " &
                                                "NR_DENSIDADE " &
                                        "FROM DBO.SEL_ORDEM_SERVICO_ITENS " &
                                        "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            X_Importacao = True

                        End If
                    End If

                    If importarProdutos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                        Application.DoEvents()

                        If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                                "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO, " &
                                "      CD_IMPORTACAO, " &
                                "CD_ITEM, " &
                                "CD_MATERIAL, " &
                                "   CD_USUARIO, " &
                                "            CD_VENDEDOR, " &
                                "                                                                                                 " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "PR_COMISSAO, " &
                                "AL_ISS, " &
                                "PR_DESCONTO, " &
                                "VL_DESCONTO, " &
                                "DS_MATERIAL, " &
                                " DS_UNIDADE, " &
                                "X_SERVICO, " &
                                "DS_OBS, " &
                                "CD_MOEDA, " &
                                "VL_COTACAO, " &
                                "VL_UNITARIO_MOEDA, " &
                                "VL_TOTAL_MOEDA)" &
                        "SELECT                                " &
                                lbl_Cod.Text & ", CD_ORDEM, " &
                                     "     CD_ITEM, " &
                                     "CD_SERVICO, " &
                                     Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                                "NR_QUANTIDADE, " &
                                                "VL_UNITARIO, " &
                                                "VL_TOTAL, " &
                                                "PR_COMISSAO, " &
                                                "AL_ISS, " &
                                                "PR_DESCONTO, " &
                                                "VL_DESCONTO, " &
                                                "DS_SERVICO, " &
                                                " 'UN'," &
                                                "        1        , " &
                                                "DS_OBS, " &
                                                "CD_MOEDA, " &
                                                "VL_COTACAO, " &
                                                "VL_UNITARIO_MOEDA, " &
                                                "VL_TOTAL_MOEDA " &
                                            "FROM DBO.SEL_ORDEM_SERVICO_SERVICOS " &
                                            "WHERE CD_ORDEM = " & lbl_Cod.Text)
                        End If
                    End If

                    If importarServicos Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Matéria Prima."
                        Application.DoEvents()
                        If Busca_Count("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text) > 0 Then
                            ConexaoBd.CnBanco.Execute("INSERT INTO " &
                        "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "(CD_LANCAMENTO, " &
                        "      CD_ITEM, " &
                        "CD_MATERIAL, " &
                        "    CD_USUARIO, " &
                        "            CD_VENDEDOR, " &
                        "                                                                                                 " &
                        "NR_QUANTIDADE, " &
                        "VL_UNITARIO, " &
                        "VL_TOTAL, " &
                        "DS_MATERIAL, " &
                        "DS_UNIDADE, " &
                        "CD_IMPORTACAO, " &
                        "X_PROMOCAO, " &
                        "CD_NOME_PROMOCAO, " &
                        "DT_INICIO_PROMOCAO, " &
                        "DT_FIM_PROMOCAO, " &
                        "DS_OBS)" &
                    "SELECT                                " &
                             lbl_Cod.Text & ", CD_ITEM, " &
                             "CD_MATERIAL, " & Codigo_Usuario & ", " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & txt_Vendedor.Text & ")", txt_Vendedor.Text) & ", " &
                                        "NR_QUANTIDADE, " &
                                        "VL_UNITARIO, " &
                                        "VL_TOTAL, " &
                                        "DS_MATERIAL, " &
                                        "DS_UNIDADE, " &
                                        "CD_ORDEM, " &
                             "     X_PROMOCAO, " &
                                        "CD_NOME_PROMOCAO, " &
                                        "DT_INICIO_PROMOCAO, " &
                                        "DT_FIM_PROMOCAO, " &
                                        "DS_OBS " &
                                    "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " &
                                    "WHERE CD_ORDEM = " & lbl_Cod.Text)

                            X_Importacao = True

                        End If
                    End If

            End Select

            ' Runs with the client code after every staging insert and before the staged rows are
            ' counted and read back. Any staging change it makes is therefore seen by the loop.
            Atualizar_Aliquota_ISS_Importacao_Dados(txt_Cliente.Text)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Produtos / Serviços da OS."
            Application.DoEvents()

            ' This is the single emptiness check for every path above. An order with nothing in
            ' the copied tables, an export type outside 0 to 5, or PDV flags that blocked every
            ' branch all end here, before any note is created.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                MsgBox("Nenhum Produto / Serviço Informado na Ordem de Serviço Atual!" & vbNewLine & "Nota Fiscal não pode ser Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()

            X_Serie_NF = ""

            ' The series comes from the branch's order configuration: CD_SERIE_PADRAO_NF when
            ' product lines were staged, otherwise CD_SERIE_PADRAO_NFS. A missing or non-numeric
            ' value stops the method with a pointer to the configuration menu.
            If X_Importacao = True Then
                X_Serie_NF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            Else
                X_Serie_NF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            End If

            If Not IsNumeric(X_Serie_NF) Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine & "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbNewLine & "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()

            ' When the branch has X_DATA_HORA_SAIDA_NF on, the exit date and time are taken from
            ' the server through Busca_DataHora_Servidor. Otherwise both stay empty, and the
            ' header stores NULL for DT_SAIDA and HR_SAIDA.
            Dim X_Atualiza_Saida As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            X_DtSaida = ""
            X_HrSaida = ""

            If X_Atualiza_Saida = True Then
                X_DtSaida = Busca_DataHora_Servidor(1)
                X_HrSaida = Busca_DataHora_Servidor(3)
            End If

            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' Everything from here to Transacao_Finalizar belongs to one transaction opened for
            ' this form. The failure paths before commit, and the Catch block, call
            ' Transacao_Cancelar.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            'Gerando Cabeçalho da Nota Fiscal
            Dim Cd_IE_ST As Object = Get_IE_ST_Entidade(CInt(txt_Cliente.Text), Codigo_Empresa, Codigo_Filial, Me)

            ' NR_IND_PRES is read from the invoice configuration for this company and branch and
            ' converted with CInt. If the lookup does not return a number, CInt throws and the
            ' Catch block cancels the transaction.
            Dim indPres As Integer = CInt(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""))
            ' Cd_Transportador_Redespacho is not declared in this method, so its value is shared
            ' outside it. It holds the client entity's redispatch carrier and is written to the
            ' header only when numeric.
            Cd_Transportador_Redespacho = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TRANSPORTADOR_REDESPACHO", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

            ' One server timestamp is used for the emission, registration and update dates, so the
            ' three header dates are identical.
            Dim X_DT_Emissao As String = Busca_DataHora_Servidor(4)
            Dim strCodLancamentoNotas As String = ""

            Dim rsLcto As New ADODB.Recordset
            rsLcto.ActiveConnection = ConexaoBd.CnBanco
            rsLcto.CursorLocation = 3 'Usar Client-side cursors para suportar propriedade RecordCount
            ' The filter CD_LANCAMENTO = 0 opens an empty updatable recordset with the table's
            ' columns, used only to AddNew one header row. Reading CD_LANCAMENTO after Update is
            ' how the new launch key reaches the rest of the method as strCodLancamentoNotas.
            Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
            rsLcto.Open(Sql, , 2, 2)

            Sql = String.Empty

            rsLcto.AddNew()
            rsLcto.Fields("CD_USUARIO").Value = Codigo_Usuario
            rsLcto.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            rsLcto.Fields("CD_EMPRESA").Value = Codigo_Empresa
            rsLcto.Fields("CD_FILIAL").Value = Codigo_Filial
            rsLcto.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            ' The header starts with CD_STATUS 1 and links back to the order through
            ' CD_ORDEM_SERVICO, the column the earlier already-invoiced check searches.
            rsLcto.Fields("CD_STATUS").Value = 1
            rsLcto.Fields("CD_ORDEM_SERVICO").Value = lbl_Cod.Text
            rsLcto.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            rsLcto.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            ' The freight type comes from the client's registration through BuscaTipoFreteCliente,
            ' not from the order form.
            rsLcto.Fields("CD_FRETE").Value = BuscaTipoFreteCliente(txt_Cliente.Text)
            rsLcto.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            rsLcto.Fields("CD_SERIE_NF").Value = X_Serie_NF
            'SE "ATUALIZA DATA DE SAÍDA" ESTIVER HABILITADO NAS EMPRESAS NÃO TEM COMO A DATA E HORA SER AUTOMÁTICA
            'ENTÃO PARA REMOVER ESTE BUG TEMOS QUE SOLUCIONAR PELO SISTEMA, SENDO ASSIM A BAIXO ESTÁ FEITO QUE SE ESTIVER HABILITADO BUSCAR
            'DATA E HORA SERVIDOR CASO CONTRÁRIO DEIXAR EM BRANCO, SUPONDO QUE NÃO TERÁ NOTAS DE ENTRADA OU NOTAS DENEVOLUÇÃO DEVER ATUALIZAR.
            If Not Trim(X_DtSaida) = "" Then
                rsLcto.Fields("DT_SAIDA").Value = X_DtSaida
            Else
                rsLcto.Fields("DT_SAIDA").Value = DBNull.Value
            End If

            If Not Trim(X_HrSaida) = "" Then
                rsLcto.Fields("HR_SAIDA").Value = X_HrSaida
            Else
                rsLcto.Fields("HR_SAIDA").Value = DBNull.Value
            End If

            rsLcto.Fields("DT_EMISSAO").Value = X_DT_Emissao
            rsLcto.Fields("DT_CADASTRO").Value = X_DT_Emissao
            rsLcto.Fields("DT_ATUALIZACAO").Value = X_DT_Emissao
            ' Accents are stripped from the form's observation before it is stored. Later steps in
            ' the loop append order or plate text to this same DS_OBS.
            rsLcto.Fields("DS_OBS").Value = UtilitarioTexto.RemoverAcentos(txt_OBS.Text, Nothing)

            'Não estava sendo preenchido com o cod. I.E (inclusão de valor padrão de campo)
            rsLcto.Fields("NR_IE_ST").Value = Cd_IE_ST

            ' A non-numeric carrier lookup, including an empty one, is stored as NULL rather than
            ' as text.
            rsLcto.Fields("CD_TRANSPORTADOR_REDESPACHO").Value = IIf(IsNumeric(Cd_Transportador_Redespacho), Cd_Transportador_Redespacho, DBNull.Value)

            If IsNumeric(txt_Tabela_Preco.Text) Then rsLcto.Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text

            ' Currency and rate are set only when the form holds a numeric currency. The rate is
            ' the last quote held in MoedaCliente, not one looked up here.
            If IsNumeric(txt_Moeda.Text) Then
                rsLcto.Fields("CD_MOEDA").Value = txt_Moeda.Text
                rsLcto.Fields("VL_COTACAO").Value = MoedaCliente.Vl_Ultima_Cotacao
            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then rsLcto.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text

            rsLcto.Fields("NR_IND_PRES").Value = indPres

            rsLcto.Update()

            ' After this line the header exists inside the transaction. strCodLancamentoNotas is
            ' concatenated into every following statement, and the IsNumeric test below gates the
            ' item loop on it.
            strCodLancamentoNotas = rsLcto.Fields("CD_LANCAMENTO").Value

            rsLcto.Close()
            rsLcto = Nothing

            Dim docCount As String = ""

            Dim rs2 As ADODB.Recordset
            Dim rst_Busca2 As ADODB.Recordset

            If IsNumeric(strCodLancamentoNotas) Then

                'CARREGAR OS PRODUTOS E SERVIÇOS DOS ORÇAMENTOS SELECIONADOS
                rs2 = New ADODB.Recordset
                ' rst_Busca2 is a single recordset reused for every material lookup in the loop,
                ' which is why each use checks State and closes it first.
                rst_Busca2 = New ADODB.Recordset
                rst_Busca2.ActiveConnection = ConexaoBd.CnBanco
                rst_Busca2.CursorLocation = 3 'Usar Client-side cursors para suportar propriedade RecordCount

                With rs2
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3 'Usar Client-side cursors para suportar propriedade RecordCount

                    ' The staged rows for this user are read back in CD_IMPORTACAO order. Rows of
                    ' the same order therefore come together, and docCount can detect each new
                    ' order with one comparison.
                    Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS, '') AS DS_OBS FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs2, Sql)

                    Sql = String.Empty

                    Dim snln As Integer
                    Dim SQL_Grava_Item As String

                    ' snln numbers product lines and nservico numbers service lines. Both start at
                    ' 1, and each advances only when its kind of line is written. For example,
                    ' staged rows product, service, product become items 1 and 2 and service 1.
                    If .RecordCount > 0 Then

                        snln = 1
                        nservico = 1

                        .MoveFirst()

                        Do While Not .EOF

                            ' Cd_CME is reset for each staged row so a value from the previous row
                            ' cannot pass the zero tests for this one. It is a String that
                            ' receives Integer results, and VB converts it for the = 0
                            ' comparisons.
                            Cd_CME = ""

                            'ALTERAR CÓDIGO NATUREZA PARA CST -> CFOP-SAIDA
                            'PEGAR ALÍQUOTAS DO INSS/IRRF/PIS/COFINS CASP (SINAIS/XML) CONFIGURADAS PELO ANO ATUAL NAS TABELAS DE MATERIAIS E SERVIÇOS
                            If rs2.Fields("X_SERVICO").Value = False Then

                                ' Product CME sources are tried in order until a non-zero code
                                ' appears. First the output CME of the material's tax grade, then
                                ' the company row in TBL_MATERIAIS_CME_EMPRESA, then the
                                ' material's own DUF/FUF field, then its subgroup, then the branch
                                ' default. For a same-UF sale with no grade CME, no company row
                                ' and a NULL material field, the subgroup's CD_CME_DUF is used, or
                                ' the branch's CD_CME_DUF if that is 0.
                                With rst_Busca2
                                    If .State = 1 Then .Close()

                                    Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_GRADE_TRIBUTARIA, CD_SUBGRUPO " & _
                                                "FROM DBO.SEL_MATERIAIS " & _
                                               "WHERE (CD_MATERIAL = " & rs2.Fields("CD_MATERIAL").Value & ")"
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Busca2, Sql)

                                    Sql = String.Empty

                                    Dim x_grade_tributaria = .Fields("CD_GRADE_TRIBUTARIA").Value

                                    Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_GRADE = {x_grade_tributaria}", 0, False)

                                    If Cd_CME = 0 Then
                                        If X_UF_Cliente = X_UF_Filial Then
                                            Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {rs2.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)

                                            If Cd_CME = 0 Then
                                                If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                    Cd_CME = .Fields("CD_CME_DUF").Value
                                                Else
                                                    Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {rst_Busca2.Fields("CD_SUBGRUPO").Value}", 0, False)
                                                    If Cd_CME = 0 Then Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                                                End If
                                            End If

                                        Else
                                            Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {rs2.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)

                                            If Cd_CME = 0 Then
                                                If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                    Cd_CME = .Fields("CD_CME_FUF").Value
                                                Else
                                                    Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {rst_Busca2.Fields("CD_SUBGRUPO").Value}", 0, False)
                                                    If Cd_CME = 0 Then Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                                                End If
                                            End If

                                        End If
                                    End If

                                    .Close()
                                End With

                                ' Val makes a code of '0' count as missing, as well as a
                                ' non-numeric one. The transaction is cancelled before the message
                                ' is shown. The product name comes from rs2, because the inner
                                ' With on rst_Busca2 has already ended.
                                If Not IsNumeric(Cd_CME) OrElse Val(Cd_CME) = 0 Then
                                    Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Produto: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                           "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    rs2 = Nothing

                                    Loading_Fim(False)
                                    Exit Sub
                                End If

                                ' The description is looked up in TBL_CME for the resolved code.
                                ' Like the code, it may be replaced further down by the product
                                ' tax grade.
                                Ds_CME = retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {Cd_CME}", "", False)

                            End If

                            'SERVIÇO
                            If X_Forma_Faturamento = 0 AndAlso rs2.Fields("X_SERVICO").Value = True Then

                                ' Service rows get a CME only when X_Forma_Faturamento is 0,
                                ' because only then are they written in this loop. The sources are
                                ' the product ones without the tax-grade step: company table,
                                ' material field, subgroup, then branch default. The DUF or FUF
                                ' column is chosen by comparing the client and branch UF.
                                With rst_Busca2
                                    If .State = 1 Then .Close()

                                    Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO " & _
                                                "FROM DBO.SEL_MATERIAIS " & _
                                               "WHERE (CD_MATERIAL = " & rs2.Fields("CD_MATERIAL").Value & ")"
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Busca2, Sql)

                                    Sql = String.Empty

                                    If X_UF_Cliente = X_UF_Filial Then

                                        Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {rs2.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)
                                        If Cd_CME = 0 Then
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Cd_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {rst_Busca2.Fields("CD_SUBGRUPO").Value}", 0, False)
                                                If Cd_CME = 0 Then Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                                            End If
                                        End If

                                    Else

                                        Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {rs2.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)
                                        If Cd_CME = 0 Then
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Cd_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {rst_Busca2.Fields("CD_SUBGRUPO").Value}", 0, False)
                                                If Cd_CME = 0 Then Cd_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                                            End If
                                        End If 'Cd_CME

                                    End If

                                    .Close()
                                End With

                                ' Follows the same failure rule as products: cancel the
                                ' transaction, report the service name from rs2, release rs2, stop
                                ' the loading indicator and leave.
                                If Not IsNumeric(Cd_CME) OrElse Val(Cd_CME) = 0 Then
                                    Transacao_Cancelar(Me)
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine &
                                           "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    rs2 = Nothing
                                    Loading_Fim(False)
                                    Exit Sub
                                End If

                                Ds_CME = retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {Cd_CME}", "", False)

                            End If

                            ' Aliquota_ICMS, like the other rate variables below, is not declared
                            ' in this method and is shared with the helpers called later. It
                            ' starts from the AL_ICMS of the staged row matched by import code,
                            ' item and user. When the row has no numeric import code it starts as
                            ' '0,00', written with a comma decimal.
                            Aliquota_ICMS = If(Not IsNumeric(.Fields("CD_IMPORTACAO").Value), "0,00", Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS",
                                                                                                                            "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value &
                                                                                                                            " AND CD_ITEM = " & rs2.Fields("CD_ITEM").Value &
                                                                                                                            " AND CD_USUARIO = " & Codigo_Usuario, "", ""))

                            ' The remaining rates are reset for every row, so values left by a
                            ' previous line do not carry into this one.
                            Aliquota_ISS = "0,00"
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                            Al_PIS = 0
                            Al_COFINS = 0

                            ' The service tax-grade lookup runs for every staged row, product or
                            ' service. Its result supplies the product ICMS reduction and is
                            ' passed to the item script generator.
                            Dim grade_tributaria_servico = _gradeTributariaServico.BuscarGradeTributariaItem(.Fields("CD_MATERIAL").Value)

                            If rs2.Fields("X_SERVICO").Value = False Then

                                ' The product tax grade is computed from the client, the material
                                ' and the client UF. When it returns a row, a numeric CD_CME_SAIDA
                                ' there replaces the CME resolved above. ICMS, ICMS ST and the ST
                                ' margin are taken from the same row, and PIS and COFINS too when
                                ' positive. When the grade shows 0 for PIS or COFINS, those rates
                                ' stay 0.
                                X_Grade_Tributaria_Produto = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, rs2.Fields("CD_MATERIAL").Value, X_UF_Cliente, False, 0, 0)

                                If X_Grade_Tributaria_Produto.Tables.Count > 0 Then

                                    If X_Grade_Tributaria_Produto.Tables(0).Rows.Count > 0 Then

                                        If IsNumeric(X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString()) Then
                                            Cd_CME = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString()
                                            Ds_CME = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString()
                                        End If

                                        ' The ICMS reduction comes from grade_tributaria_servico,
                                        ' not from the product grade dataset that supplies the
                                        ' other rates.
                                        Pr_Reducao_ICMS = CStr(grade_tributaria_servico.PercentualReducaoIcms)
                                        Aliquota_Margem_ST = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString

                                        Aliquota_ICMS = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("AL_ICMS").ToString

                                        Aliquota_ICMS_ST = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                                        If CDbl(X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("AL_PIS").ToString()) > 0 Then
                                            Al_PIS = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("AL_PIS").ToString
                                        End If

                                        If CDbl(X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("AL_COFINS").ToString()) > 0 Then
                                            Al_COFINS = X_Grade_Tributaria_Produto.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                        End If

                                    Else

                                        ' When the grade returns no row, or the dataset has no
                                        ' table, ICMS and its reduction come from the material
                                        ' through Get_Aliquota_ICMS and Validar_Reducao, each
                                        ' given the current value.
                                        Aliquota_ICMS = Get_Aliquota_ICMS(.Fields("CD_MATERIAL").Value, Aliquota_ICMS)
                                        Pr_Reducao_ICMS = Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)

                                    End If

                                Else

                                    Aliquota_ICMS = Get_Aliquota_ICMS(.Fields("CD_MATERIAL").Value, Aliquota_ICMS)
                                    Pr_Reducao_ICMS = Validar_Reducao(Me, .Fields("CD_MATERIAL").Value, Pr_Reducao_ICMS)

                                End If

                            End If

                            If rs2.Fields("X_SERVICO").Value = False Then ' PRODUTO -> NOTAS_FINANCEIRAS_ITENS

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                                Application.DoEvents()

                                ' The item insert is generated from the launch code, item number,
                                ' CME, CME description and service grade. GravarMD5 is then called
                                ' for exactly that row, and called again whenever the row is
                                ' updated below.
                                ConexaoBd.CnBanco.Execute(GerarScriptSqlInserirDadosNotasFaturamentoItens(strCodLancamentoNotas, snln, Cd_CME, Ds_CME, grade_tributaria_servico))

                                Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", strCodLancamentoNotas, snln), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                ' Serial numbers are copied from TBL_ORDEM_SERVICO_NUMEROS_SERIE
                                ' where CD_ITEM_ORDEM equals snln, the note item number being
                                ' assigned. The match therefore relies on the order's product
                                ' items being numbered in the same sequence as the note lines. The
                                ' order's NR_QUANTIDADE_ORDEM becomes NR_QUANTIDADE_VENDA.
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Número de Série - Item " & snln & "."
                                Application.DoEvents()

                                'Número de Série
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE " & _
                                                 "(CD_LANCAMENTO, " & _
                                                 "     CD_ITEM, " & _
                                                 "    CD_ITEM_NF, " & _
                                                 "     CD_USUARIO, " & _
                                                 "            CD_USUARIOAT, " & _
                                                 "      CD_MATERIAL, " & _
                                                 "DS_MATERIAL, " & _
                                                 "DS_UNIDADE, " & _
                                                 "DS_NR_SERIE, " & _
                                                 "DS_OBS, " & _
                                                 "NR_QUANTIDADE_VENDA)" & _
                                     "SELECT                                                 " & strCodLancamentoNotas & ", CD_ITEM, " & snln & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, DS_OBS, NR_QUANTIDADE_ORDEM " &
                                    "FROM DBO.TBL_ORDEM_SERVICO_NUMEROS_SERIE " &
                                    "WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_ORDEM = " & snln)

                                ' With X_Regra_OBS_Gerar_NF on, the rule text for this item is
                                ' appended to DS_INFO_ADICIONAL_NFE, or set when that column is
                                ' NULL. This is skipped when the staged DS_OBS already contains
                                ' the text. Single quotes are doubled for the SQL literal, and
                                ' GravarMD5 runs again for the changed row.
                                If X_Regra_OBS_Gerar_NF = True Then

                                    ds_obs_rat_nf = Get_Regra_OBS_NF_Item(strCodLancamentoNotas, snln, "", 1)

                                    If Not Trim(ds_obs_rat_nf) = "" Then
                                        If Not rs2.Fields("DS_OBS").Value.ToString().IndexOf(ds_obs_rat_nf) >= 0 Then

                                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                            Application.DoEvents()
                                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = CASE WHEN DS_INFO_ADICIONAL_NFE IS NULL THEN '" & Replace(ds_obs_rat_nf, "'", "''") & "' ELSE DS_INFO_ADICIONAL_NFE + ' " & Replace(ds_obs_rat_nf, "'", "''") & "' END WHERE CD_LANCAMENTO = " & strCodLancamentoNotas & " AND CD_ITEM = " & snln)

                                            Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", strCodLancamentoNotas, snln), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                        End If
                                    End If

                                End If

                                ' Called only after the item row, its serial numbers and its
                                ' observation are in place. snln is incremented last, so every
                                ' call above uses the same item number.
                                Lei_Transparencia_Itens(Me, "", strCodLancamentoNotas, snln)

                                snln = snln + 1

                            ElseIf X_Forma_Faturamento = 0 Then 'SERVIÇO

                                ' Runs with the resolved CME and the service code before the
                                ' insert. The insert's SQL reads Aliquota_IRRF, Aliquota_INSS and
                                ' Aliquota_CSLL.
                                Get_Aliquota_Impostos(Cd_CME, rs2.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                ' The service row is copied from the staged row with the same
                                ' CD_ITEM for this user, keeping its CD_VENDEDOR. CD_MATERIAL
                                ' becomes CD_SERVICO, DS_MATERIAL becomes DS_SERVICO, DS_OBS
                                ' becomes DS_INFO_ADICIONAL_NFE, and VL_TOTAL also fills
                                ' VL_BASE_ISS. Rates pass through CDbl and then have the decimal
                                ' comma swapped for a dot, so '1,50' under a comma locale becomes
                                ' 1.5 in the SQL.
                                SQL_Grava_Item = "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                                 "(CD_LANCAMENTO, " &
                                                 "         CD_ITEM, " &
                                                 "            CD_VENDEDOR, " &
                                                 "CD_SERVICO, " &
                                                 "     CD_USUARIO, " &
                                                 "            CD_USUARIOAT, " &
                                                 "          CD_CME, " &
                                                 "          DS_CME, " &
                                                 "     NR_QUANTIDADE, " &
                                                 "VL_UNITARIO, " &
                                                 "VL_TOTAL, " &
                                                 "PR_COMISSAO, " &
                                                 "PR_DESCONTO_ITEM, " &
                                                 "VL_DESCONTO_ITEM, " &
                                                 "VL_BASE_ISS, " &
                                                 "AL_ISS, " &
                                                 "    AL_IRRF, " &
                                                 "                                       AL_INSS, " &
                                                 "                                       AL_CSLL, " &
                                                 "                                   DS_SERVICO, " &
                                                 " DS_UNIDADE, " &
                                                 "DS_INFO_ADICIONAL_NFE, " &
                                                 "DT_ATUALIZACAO, " &
                                                 "VL_UNITARIO_MOEDA, " &
                                                 "VL_TOTAL_MOEDA, " &
                                                 "CD_OBRA)" &
                                                 "SELECT                                      " & strCodLancamentoNotas & ", " & nservico & ", CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_CME & ", '" & Replace(Ds_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, PR_DESCONTO, " & _
                                                 "     VL_DESCONTO, " & _
                                                 "     VL_TOTAL, " & _
                                                 "   AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " & _
                                                 "DS_MATERIAL, " & _
                                                 "DS_UNIDADE, " & _
                                                 "DS_OBS, " & _
                                   "               GETDATE()     , " & _
                                   "VL_UNITARIO_MOEDA, " & _
                                   "VL_TOTAL_MOEDA, " & _
                                   "CD_OBRA FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " " & _
                                                 "AND CD_ITEM = " & rs2.Fields("CD_ITEM").Value & ""

                                ConexaoBd.CnBanco.Execute(SQL_Grava_Item)

                                ' Receives nservico before it is incremented, so it refers to the
                                ' row just inserted.
                                Lei_Transparencia_Servicos(Me, "", strCodLancamentoNotas, nservico)

                                nservico = nservico + 1

                            End If

                            ' docCount holds the last import code seen. Because rows arrive in
                            ' CD_IMPORTACAO order, this block runs once per order. It sets the
                            ' order's CD_STATUS to 2, calls GravarMD5, writes the form's discount
                            ' into the header, and appends ' importado ordem de servico N' to the
                            ' header DS_OBS unless utilizaPlacaKmObsOS is on. Rows without a
                            ' numeric import code never enter it.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                If Not docCount = .Fields("CD_IMPORTACAO").Value.ToString() Then

                                    docCount = CStr(.Fields("CD_IMPORTACAO").Value)

                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & docCount)

                                    Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", docCount), "TBL_ORDEM_SERVICO", "")

                                    'Apagando o Desconto Já Aplicado na Ordem de Serviço
                                    If CDbl(txt_VlDesconto.Text) > 0 Then

                                        ' The form's discount is written as the header VL_DESCONTO
                                        ' only when positive, with the decimal comma turned into a
                                        ' dot. CDbl throws on an empty discount box, which sends
                                        ' control to the Catch block.
                                        frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                        Application.DoEvents()

                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_LANCAMENTO = " & strCodLancamentoNotas)

                                    End If

                                    Dim sqlU As String = ""

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()

                                    If utilizaPlacaKmObsOS = False Then

                                        sqlU = String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' importado ordem de servico {0}' WHERE CD_LANCAMENTO = {1}", docCount, strCodLancamentoNotas)
                                        ConexaoBd.CnBanco.Execute(sqlU)

                                    End If

                                End If 'N° Ordem
                            End If

                            System.Windows.Forms.Application.DoEvents()
                            .MoveNext()

                        Loop

                        Dim strNumeroOsObs As String = ""
                        ' With the plate/km option on, the per-order text above is skipped. After
                        ' the loop, ' Ordem de Serviço Nr ' is removed from the header
                        ' observation, and a new line with this order's plate and km text is
                        ' appended, with accents removed and quotes doubled.
                        If utilizaPlacaKmObsOS Then 'Ajuste para colocar a placa em menos linha no campo de obs

                            strNumeroOsObs = Funcoes.BuscarPlacaKmOrdemServico(CInt(lbl_Cod.Text))
                            ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO SET DS_OBS = REPLACE(DS_OBS, ' Ordem de Serviço Nr ', '') + CHAR(13)+CHAR(10) +'{0}' WHERE CD_LANCAMENTO = {1}", Replace(UtilitarioTexto.RemoverAcentos(strNumeroOsObs, Nothing), "'", "''"), strCodLancamentoNotas))

                        End If

                    End If 'Verificar Se Tem Itens-ServiÇos importados

                    ' rs2 is closed and both recordsets released after the loop, including when no
                    ' staged row was found.
                    .Close()
                    rs2 = Nothing
                    rst_Busca2 = Nothing

                    ' The header's GravarMD5 runs after every header change made in the loop,
                    ' including the discount and observation updates.
                    Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", strCodLancamentoNotas), "TBL_NOTAS_FATURAMENTO", "")

                End With

            End If

            ' Linked budgets are found in two ways: budgets whose CD_ORDEM_SERVICO points to this
            ' order, and the CD_ORCAMENTO stored on the order itself. Each budget found gets
            ' CD_STATUS 2 and a GravarMD5 call. A budget reached both ways is simply updated
            ' twice.
            Dim rst_Auto_Seleciona2 = New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
            Application.DoEvents()

            With rst_Auto_Seleciona2
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'Usar Client-side cursors para suportar propriedade RecordCount

                Sql = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO " &
                         "FROM DBO.TBL_ORCAMENTOS " &
                        "WHERE (CD_ORDEM_SERVICO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Auto_Seleciona2, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    While Not .EOF
                        If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", rst_Auto_Seleciona2.Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                        End If
                        .MoveNext()
                    End While
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()

                ' The same recordset is reused for the second query, so it is closed first when
                ' still open.
                If .State = 1 Then .Close()

                Sql = "SELECT CD_ORDEM, CD_ORCAMENTO " &
                         "FROM DBO.TBL_ORDEM_SERVICO " &
                        "WHERE (CD_ORDEM = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Auto_Seleciona2, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", rst_Auto_Seleciona2.Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                    End If
                End If

                .Close()
                rst_Auto_Seleciona2 = Nothing
            End With

            'ATUALIZA O ESTOQUE DA ORDEM DE SERVIÇO, POIS AGORA É FEITO EM TEMPO REAL
            If Calcula_Estoque_OS(CLng(lbl_Cod.Text), Me, False, X_Valida_Estoque_Materia_Prima) = False Then
                ' Stock for the order is recalculated inside the transaction, with
                ' X_Valida_Estoque_Materia_Prima passed through. A False result calls
                ' Transacao_Cancelar and stops before commit.
                Transacao_Cancelar(Me)
                Exit Sub
            End If
            'FIM DA ATUALIZAÇÃO DO ESTOQUE

            Msg = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

            ' With branch billing form 1, Gera_Nota_Venda_Servicos produces the service note
            ' inside the same transaction, before commit. After commit, a product header left with
            ' no items is deleted, and a positive Codigo_Pesquisado is reported and used as the
            ' launch code instead. Otherwise both codes are listed when Codigo_Pesquisado is
            ' positive.
            If X_Forma_Faturamento = 1 Then
                If Not Gera_Nota_Venda_Servicos() Then
                    Transacao_Cancelar(Me)
                    Loading_Fim(False)
                    Exit Sub
                Else
                    If Transacao_Finalizar(Me) = False Then Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Itens Lançamento NF Nr.: " & strCodLancamentoNotas & "."
                Application.DoEvents()
                ' This check and delete run after Transacao_Finalizar, so they happen outside the
                ' transaction that created the header.
                If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & strCodLancamentoNotas) <= 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento NF Nr.: " & strCodLancamentoNotas & "."
                    Application.DoEvents()
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & strCodLancamentoNotas)
                    If Codigo_Pesquisado > 0 Then
                        Msg = Msg & vbNewLine & "Código de Lançamento Número: " & Codigo_Pesquisado
                        strCodLancamentoNotas = Codigo_Pesquisado
                    End If
                Else
                    If Codigo_Pesquisado > 0 Then
                        Msg = Msg & vbNewLine & "Códigos de Lançamento Números: " & strCodLancamentoNotas & " e " & Codigo_Pesquisado
                    Else
                        Msg = Msg & vbNewLine & "Código de Lançamento Número: " & strCodLancamentoNotas
                    End If
                End If
            Else
                If Transacao_Finalizar(Me) = False Then Exit Sub
                Msg = Msg & vbNewLine & "Código de Lançamento Número: " & strCodLancamentoNotas
            End If

            ' Everything from here runs after commit. Payments are copied to the note, then the
            ' cost apportionment and total procedures run for the note. With billing form 1 and a
            ' positive Codigo_Pesquisado, they also run for that second launch.
            CopiarPagamentosNotaVendaGerada(strCodLancamentoNotas)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & strCodLancamentoNotas)
            ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & strCodLancamentoNotas)

            If X_Forma_Faturamento = 1 AndAlso Codigo_Pesquisado > 0 Then
                ConexaoBd.CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
                ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
            End If

            ' Tax rules and the tax-reform header totals are applied only to
            ' strCodLancamentoNotas, after the total procedure has run.
            Verifica_Regra_Impostos(Me, strCodLancamentoNotas, 1)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", strCodLancamentoNotas, txt_Cliente.Text)

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Código da NF na Ordem de Serviço."
            Application.DoEvents()
            ' The order receives the note code through docCount, the last import code seen in the
            ' loop. Staged rows carry CD_ORDEM as their import code, so this is the current order.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_LANCAMENTO_NF = " & strCodLancamentoNotas & " WHERE (CD_ORDEM = " & docCount & ")")

            Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", docCount), "TBL_ORDEM_SERVICO", "")

            ' Localizar reloads the order from Codigo_Pesquisado, so the form shows the status and
            ' note link just written. Codigo_Pesquisado is then reused for the new launch code.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

            MsgBox(Msg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)

            ' The note's items and services are counted through the repository after commit, to
            ' choose the screen. Services with no items opens the NFS-e form; anything else goes
            ' through Get_Tela_Padrao(2). A Nothing result counts as 0.
            Dim itensNota As IEnumerable(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscalItens) = _repositorioFaturamento.ObterItens(CInt(strCodLancamentoNotas))
            Dim servicosNota As IEnumerable(Of NotaFiscalServicoItem) = _repositorioFaturamento.ObterServicos(CInt(strCodLancamentoNotas))

            Dim quantidadeItensNota As Integer = If(itensNota IsNot Nothing, itensNota.Count(), 0)
            Dim quantidadeServicos As Integer = If(servicosNota IsNot Nothing, servicosNota.Count(), 0)

            ' Codigo_Pesquisado is left holding the launch code when the invoice screen is opened,
            ' while the local code strings are cleared.
            Codigo_Pesquisado = CLng(strCodLancamentoNotas)
            strCodLancamentoNotas = String.Empty
            docCount = String.Empty

            If Codigo_Pesquisado > 0 Then

                frm_Nome = "CHAMOU_CADASTRO"

                If quantidadeServicos > 0 AndAlso quantidadeItensNota = 0 Then
                    ' Whichever screen is chosen, an undisposed frm_Notas_Faturamento is disposed
                    ' before it opens.
                    If Not frm_Notas_Faturamento.IsDisposed Then
                        frm_Notas_Faturamento.Dispose()
                    End If

                    CentraMDIFilho(frm_Principal, frm_Notas_Faturamento_NFSe, 1)
                Else
                    If Not frm_Notas_Faturamento.IsDisposed Then
                        frm_Notas_Faturamento.Dispose()
                    End If

                    Call Get_Tela_Padrao(2)
                End If

            End If
        Catch ex As Exception
            ' Transacao_Cancelar has its own Try, so a failure while cancelling cannot replace the
            ' original exception that Trata_Erros reports with this method's name.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
