' Turns the budget shown on the form into a sales billing entry in one pass. It first checks that
' the budget can still be billed, then copies the budget's items and services into a per-user
' temporary table and writes the header row of TBL_NOTAS_FATURAMENTO. It then walks the temporary
' rows to write item and service lines with their tax settings, adjusts the header and copies the
' installments. It also changes the status of the budget and of linked service orders between
' Transacao_Iniciar and Transacao_Finalizar. After commit it runs the cost and total procedures
' and hands the new entry to Documento_NotaFiscal and Get_Dados_NF_Faturamento through row 3 of
' dgv_Pesquisa.
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

#Region "GERAR DADOS AUTOMATICOS"

    ''' <summary>
    ''' Bills the budget whose code is in lbl_Cod. It returns early, without writing, when the code
    ''' is not numeric, the total is not positive, a coupon or billing entry already exists for the
    ''' budget, a required transfer note is missing, the budget has expired, the form has pending
    ''' error marks, the client is unknown or no series is configured. Once Transacao_Iniciar has
    ''' run, a missing stock nature or any exception ends the run through Transacao_Cancelar.
    ''' </summary>
    Private Sub Gera_Nota_Venda(X_Gerou_Tipo_Orcamento As Boolean)
        Try
            ' Runs with the fixed tag NFV before any check or write.
            Verifica_Origem("NFV")

            ' Row 3 of dgv_Pesquisa is the row that receives the new CD_LANCAMENTO and CD_SERIE_NF
            ' at the end, and the row whose CD_LANCAMENTO is passed to Get_Dados_NF_Faturamento.
            ' The grid must already hold at least four rows, or this line throws into the Catch.
            dgv_Pesquisa.Rows(3).Selected = True

            Dim Sql As String = ""
            Dim sSQL As String = ""
            Dim sSQLTMP As String = ""
            Dim Vl_SubTotal As String = ""
            Dim NrCFOP As String = ""
            Dim Vl_BaseCalculoIcms As String = ""
            Dim Vl_ICMS As String = ""
            Dim Vl_BaseCalculoIcmsSubst As String = ""
            Dim Vl_IcmsSubst As String = ""
            Dim Vl_IcmsDeson As String = ""
            Dim Vl_BaseCalculoPIS As String = ""
            Dim Vl_Pis As String = ""
            Dim Vl_BaseCalculoCofins As String = ""
            Dim Vl_Cofins As String = ""
            Dim PrTributos As String = ""
            Dim MsgFederais As String = ""
            Dim MsgEstaduais As String = ""
            Dim MsgMunicipais As String = ""
            Dim Vl_Ipi As String = ""
            Dim Vl_Dif As String = ""
            Dim Nr_NotaTransferencia As String = ""
            Dim Nr_NotaFiscalComplementaILF As String = ""
            Dim Cd_CME As String = ""
            Dim Nr_Cupom_Fiscal As String = ""
            Dim Cd_SolicitacaoCompra As String = ""
            Dim Ds_CME As String = ""
            Dim Nr_TipoMovimento As String = "0"
            Dim Nr_IndicadorMovimento As String = "0"
            Dim Cd_Solicitacao As String = ""
            Dim Dilatar_DsObs As String = ""
            Dim Cd_Inutilizacao_Destino As String = ""
            Dim Y_Gerou_IRRF As Boolean = False
            Dim Ds_Obs_Nota_Importar_Notas_Complementares As String = ""
            Dim Cd_Status_Situacao_Lancamento As String = ""
            Dim Ds_Informacao_Adicional_NFE_Item As String = ""
            Dim Ds_Obs_Item As String = ""
            Dim Cd_Nota_Referencia As String = "0"
            Dim Cd_CFOP_Devolucao As String = ""
            Dim PrDescontoBalcao As String = ""
            Dim Ds_Marca As String = ""
            Dim PrJurosEntidadeCartao As String = "0"
            Dim Ds_Nr_Parcela_Integracao_DV As String = ""
            Dim VlSaldoParcela As String = "0"
            Dim X_Nota_Devolucao As Boolean = False
            Dim Cd_Nota_Origem_Devolucao As String = ""
            Dim Cd_CST_Devolucao As String = ""
            Dim Cd_Importacao As String = "0"
            Dim Ds_Natureza_Frete_Original As String = ""
            Dim Cd_OrdemCompra As String = ""
            Dim PrOutrosDestacarAdicionalNFE As String = ""
            Dim Cd_CFOP_EntradaExterior As String = ""
            Dim Cd_Tipo_CFOP_NFE As String = "0"
            Dim jMensagemPadrao() As String

            Dim Sql_Select As String = ""
            Dim Sql_Insert As String = ""
            Dim X_Entrada_Saida As Boolean = False
            Dim X_Somar_Desconto As Boolean = False
            Dim X_Somar_Desconto_Integral As Boolean = False
            Dim PrPIS As String = ""
            Dim PrCOFINS As String = ""
            Dim Qt_Item_Devolucao As String = "0"
            Dim Vl_BaseCalculoIRRF As String = "0,00"
            Dim Vl_BaseCalculoINSS As String = "0,00"
            Dim Vl_BaseCalculoCSLL As String = "0,00"
            Dim Vl_IRRF As String = "0,00"
            Dim Vl_INSS As String = "0,00"
            Dim Vl_CSLL As String = "0,00"
            Dim X_Informado_DsObs_Item As Boolean = False
            Dim Cd_Ultimo_Cfop_Saida_Entrada_Custo As String = "0"
            Dim Sq_Item As String = "0"
            Dim Cd_Servico As String = "0"
            Dim Cd_Compete As String = "0"
            Dim Ds_Moeda As String = ""

            Dim Ds_Lote_Item As String = ""
            Dim Dt_Fabricacao_Item As String = ""
            Dim Dt_Validade_Item As String = ""

            Dim Ds_UF_Item_1 As String = ""
            Dim Ds_UF_Item_2 As String = ""
            Dim Ds_CNPJ_Item_2 As String = ""
            Dim Ds_Xped_Item As String = ""
            Dim Nr_Item_Ped_Compra As String = ""

            Dim NrBaseCalculoICMS As String = "0,00"
            Dim NrICMS As String = "0,00"
            Dim NrBaseCalculoICMSSubst As String = "0,00"
            Dim NrICMSSubstituto As String = "0,00"
            Dim NrValorICMSDeson As String = "0,00"
            Dim NrBaseCalculoPIS As String = "0,00"
            Dim NrPIS As String = "0,00"
            Dim NrBaseCalculoCOFINS As String = "0,00"
            Dim NrCOFINS As String = "0,00"
            Dim NrBaseCalculoIPI As String = "0,00"
            Dim NrIPI As String = "0,00"
            Dim Al_Perc_ICMS_Interna_FECOP_Dest As String = "0,00"
            Dim Al_Perc_ICMS_FECOP_Dest As String = "0,00"
            Dim Vl_Perc_ICMS_Interna_FECOP_Dest As String = "0,00"
            Dim Vl_Perc_ICMS_FECOP_Dest As String = "0,00"

            Dim Cd_Transportadora_ICMS_Compra As String = "0"
            Dim Vl_Frete_Balcao As String = "0,00"
            Dim Al_ISS As String = "0,00"
            Dim Cd_CME_NFS As String = ""
            Dim Ds_CME_NFS As String = ""

            Dim VlTotalNF As String = "0,00"
            Dim PrComissao As String = "0,00"
            Dim VlComissao As String = "0,00"

            Dim Nr_EAN_Produto As String = ""
            Dim Nr_GTIN_Tributacao_Produto As String = ""
            Dim Nr_EAN_Saida As String = ""
            Dim Nr_GTIN_Tributacao_Produto_Saida As String = ""
            Dim Cd_CEST As String = ""
            Dim Cd_Entidade_Orcamento As String = ""
            Dim Vl_Bruto_Item As String = "0,00"
            Dim Vl_Unitario_Kit As String = "0,00"
            Dim Vl_Serie_Kit As String = ""

            Dim Nr_Oper_DI As String = "0"
            Dim Nr_Adicao_DI As String = "0"
            Dim Nr_Item_DI As String = "0"
            Dim Nr_Seq_Adicao_DI As String = "0"
            Dim Al_Ali_DI As String = "0,00"
            Dim Vl_Adicao_DI As String = "0,00"
            Dim Vl_DesconhecidoDI As String = "0,00"
            Dim Vl_Aduaneira_DI As String = "0,00"
            Dim Vl_IOF_DI As String = "0,00"
            Dim Nr_DI As String = ""
            Dim Dt_Registro_DI As String = "0,00"
            Dim Dt_Desembaraco_DI As String = "0,00"
            Dim Cd_Cod_Esp_DI As String = "0"
            Dim Cd_Canal_Processo_DI As String = "0"
            Dim Ds_Local_Desembaraco_DI As String = ""
            Dim Cd_UF_Desembaraco_DI As String = ""
            Dim Cd_Cod_Exp_DI As String = "0"
            Dim Vl_BC_II As String = "0,00"
            Dim Vl_Despesas_Aduan_II As String = "0,00"
            Dim Vl_II As String = "0,00"
            Dim Vl_IOF_II As String = "0,00"
            Dim Nr_ANP_Produto As String = ""
            Dim Nr_Chass_Transp As String = ""
            Dim Perc_Al_Cofins_Import As String = "0,00"
            Dim Cd_Entidade_Fornecedor_Items As String = ""

            Dim X_4_Decimais_Unitario_Item As Boolean = False

            Dim Vl_Total_Material_Cabecalho As String = "0,00"
            Dim Vl_Total_Servico_Cabecalho As String = "0,00"
            Dim Vl_Total_Item_Cabecalho As String = "0,00"
            Dim Vl_Total_Bruto_Item_Cabecalho As String = "0,00"

            Dim Nr_Simbolo_Moeda_NFE_Entr As String = "0"

            Dim NrJurosParcelaQuit As String = "0,00"
            Dim NrJurosParcela As String = "0,00"
            Dim NrDescontoParcela As String = "0,00"
            Dim Cd_Recebimento_Baixa_Parcial As String = "0"
            Dim Ds_Item_Servico As String = ""
            Dim Ds_Item_Material As String = ""
            Dim Cd_CCusto As String = "0"
            Dim Ds_CCusto As String = ""
            Dim Sq_Exame As String = "0"
            Dim Cd_Exame As String = "0"
            Dim Ds_Exame As String = ""
            Dim Vl_Exame As String = "0"
            Dim Cd_Item_TabFT As String = "0"
            Dim Ds_Item_TabFT As String = ""
            Dim Vl_Item_TabFT As String = "0"
            Dim NrBaseST As String = "0,00"
            Dim X_Apresentar_Efeitos_Prazo_Total_Geral As Boolean = False
            Dim TotalGeralOrcamento As String = "0,00"

            Dim Vl_Repasse As String = "0,00"
            Dim Cd_Laboratorio As String = "0"
            Dim Cd_Exame_Procedimento_TMP_Historico As String = ""
            Dim Cd_Item_Origem As String = "0"
            Dim X_Outras_Notas_DsObs_Nota_Item As String = ""
            Dim X_Importar_Nota_CentroCusto As Boolean = False
            Dim X_Importar_Nota_Exames As Boolean = False
            Dim X_Importar_Item_Nota_TabFT As Boolean = True
            Dim X_Exibir_Item_Avulso_Orcamento As Boolean = False
            Dim VlPromocao As String = "0,00"
            Dim Vl_Despesas_Operacionais_NFE As String = "0,00"
            Dim NrComissaoVendedor As String = "0,00"

            'INICIO DADOS DA NOTA FATURAMENTO
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ' Text that cannot convert to Double raises an exception that the Catch at the end
            ' reports, rather than causing a quiet exit. A total of exactly zero exits without any
            ' message.
            If CType(ed_VlTotalNF.Text, Double) <= 0 Then Exit Sub

            Dim X_Gerar_NF_Exame_Gerou_Tipo_Orcamento As Boolean = X_Gerou_Tipo_Orcamento

            ' Setting an error mark does not stop the method. The run only stops at the later
            ' Verifica_ErrorProvider check, which comes after the coupon, request and validity
            ' checks.
            If IsNumeric(txt_Vendedor.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Nota Fiscal o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Same rule for the client code, which is later used directly in SQL filters and in
            ' CD_CLIENTE of the header.
            If IsNumeric(txt_Cliente.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Nota Fiscal o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Each status text is followed by Application.DoEvents, so the status bar repaints
            ' while this long synchronous method holds the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cupom Vinculado."
            Application.DoEvents()

            ' A coupon in TBL_PDV whose CD_DAV is this budget blocks billing. Any numeric
            ' NR_CUPOM_FISCAL found stops the method before anything is written.
            Nr_Cupom_Fiscal = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & CType(lbl_Cod.Text, String), "", "")

            If IsNumeric(Nr_Cupom_Fiscal) = True Then
                MsgBox("JÁ EXISTE UM CUPOM VINCULADO PARA O ORÇAMENTO ATUAL!" & vbNewLine &
                       "Cupom Nr.: " & Nr_Cupom_Fiscal, vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Solicitação."
            Application.DoEvents()

            ' A purchase request tied to the budget makes a transfer note mandatory. If
            ' TBL_COMPRAS_SOLICITACAO has a CD_SOLICITACAO for this budget, TBL_NOTAS_EMITIDAS
            ' must hold a CD_NOTA for that request, or billing stops. Without a request the check
            ' is skipped.
            Cd_Solicitacao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_SOLICITACAO", "TBL_COMPRAS_SOLICITACAO", "CD_ORCAMENTO = " & CType(lbl_Cod.Text, String), "", "")

            If IsNumeric(Cd_Solicitacao) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando NF de Transferência."
                Application.DoEvents()

                Dim CdNotaEmitida As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_NOTA", "TBL_NOTAS_EMITIDAS",
                                                            "CD_SOLICITACAO = " & CType(Cd_Solicitacao, String), "", "")

                ' Only a non-numeric result stops the run, so any numeric CD_NOTA for the request
                ' is enough to continue.
                If IsNumeric(CdNotaEmitida) = False Then
                    MsgBox("Não Existe Nota Fiscal de Tranferência Gerada para o Orçamento Atual!" & vbNewLine &
                           "Impossível Gerar Nota Fiscal!", vbExclamation, My.Application.Info.Title)

                    Exit Sub
                End If
            End If

            ' The validity test only runs when Nr_Dias_Validade_Orcamento is above zero, so a zero
            ' or negative limit never expires a budget here. Days are counted from txt_DtEmissao
            ' to Dt_Servidor_Login. With a 10-day limit, an emission 10 days before the login date
            ' gives 10 and passes, while 11 days gives 11 > 10 and stops.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Validade do Orçamento."
            Application.DoEvents()

            'VERIFICA A VALIDADE DO ORÇAMENTO
            If Nr_Dias_Validade_Orcamento > 0 Then
                'SE DIFERENCA ENTRE EMISSAO E DATA ATUAL FOR MAIOR QUE NR DE DIAS LIMITE. NAO DEIXA O FATURAMENTO
                If DateDiff(DateInterval.Day, CType(txt_DtEmissao.Text, Date), CType(Dt_Servidor_Login, Date)) > Nr_Dias_Validade_Orcamento Then
                    MsgBox("VALIDADE DO ORÇAMENTO EXPIROU PARA O CLIENTE ATUAL!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Stops when Verifica_ErrorProvider reports pending marks on the form, such as the
            ' vendor and client marks set above. Focus is then passed to Seta_Foco_Erro.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Nr_Divisao_Desconto As Double = 0

            ' The rate locals are Strings seeded from the number 0, so they hold "0". Where they
            ' enter SQL they go through Double and back to text, and the comma is swapped for a
            ' dot. Under a comma-decimal culture "12,5" becomes the literal 12.5.
            Dim Al_Icms As String = 0
            Dim Cd_Tabela_Preco As String = 0
            Dim Al_INSS As String = 0
            Dim Al_CSLL As String = 0
            Dim Al_IRRF As String = 0
            Dim Ds_Observacao_Nota As String = ""
            Dim Nr_Documento_Ordem_Compra As String = ""
            Dim Al_Icms_Subst As String = 0
            Dim PrMargemSituacaoTributaria As String = 0
            Dim PrReducao As String = 0
            ' Becomes True only when the budget has material items. It later selects the NF series
            ' over the NFS series.
            Dim X_Gravar_Item As Boolean = False
            Dim dsGradeTributaria As DataSet

            Dim X_Proposta_Emprego As Boolean = False
            Dim X_Agrupar_Itens_Clientes As Boolean = False
            Dim Ds_Pessoa_Prop_Emprego As String = ""

            ' The last two characters of the client label are compared with the UF shown in the
            ' main status bar to choose between the _DUF and _FUF stock-nature columns of a
            ' product. A label ending in the same two letters as st_UF selects _DUF; anything else
            ' selects _FUF.
            Dim Tp_Pessoa As String = Microsoft.VisualBasic.Right(lbl_Cliente.Text, 2)
            Dim Ds_UF As String = frm_Principal.st_UF.Text
            Dim Cd_CME_Item_NF As String = ""

            Dim Ds_Natureza_Item_NF As String = ""
            Dim Cd_CST_PIS As String = ""
            Dim Cd_CST_COFINS As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()

            Dim CdLancamento As String

            Dim Ds_Complemento_Ficha_Compradores As String = ""
            Dim Ds_Cd_Proposta_Emprego As String = ""

            ' The client must exist in TBL_ENTIDADES. The count uses txt_Cliente.Text exactly as
            ' typed and runs only after the error-mark check above.
            If Funcoes.Busca_Count("TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text) <= 0 Then
                MsgBox("Cliente Atual não está Cadastrado no Sistema!" & vbNewLine &
                       "Verifique o Cadastro de Cliente [Menu / Faturamento / Cadastros / Clientes].", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()

            ' A billing entry whose CD_ORCAMENTO already points to this budget means it was billed
            ' before. This check keeps the method from creating a second entry for the same
            ' budget.
            CdLancamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_ORCAMENTO = " & CType(lbl_Cod.Text, String), "", "")

            If IsNumeric(CdLancamento) = True Then
                MsgBox("Orçamento já Faturado no Lançamento de Venda Nr: " & CType(CdLancamento, String), vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' When Get_Lancamento_Vencido returns True for txt_DtVencimento and
            ' X_Atualizar_Orcamento_Vencido is set, unit values are refreshed first. This happens
            ' before the items are copied into the temporary table, so the copy below reads
            ' whatever the refresh changed.
            If Funcoes.Get_Lancamento_Vencido(txt_DtVencimento.Text, Me, True, X_Atualizar_Orcamento_Vencido) = True Then
                If X_Atualizar_Orcamento_Vencido = True Then
                    Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(False, False)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Faturamento."
            Application.DoEvents()

            ' Read before the temporary rows are built. A value of 0 makes the loop check and
            ' write services and later copy the budget's installments; any other value skips both.
            ' A stored value that cannot convert to Long throws into the Catch.
            Dim Nr_FormaFaturarOrcamento As Long = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_FORMA_FATURAMENTO_ORCAMENTO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CType(Codigo_Filial, String) & " AND CD_EMPRESA = " & CType(Codigo_Empresa, String), "", "")

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears this user's leftovers from any earlier run, including runs that exited after
            ' filling the table. The loop below reads the temporary table by CD_USUARIO alone, so
            ' stale rows would otherwise be billed together with the current budget.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & CType(Codigo_Usuario, String))

            ' INICIO GERAR DADOS NECESSÁRIO PARA GERAÇÃO FATURAMENTO

            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()

            ' Copies the budget's material items into the temporary table. The lbl_Cod value fills
            ' CD_LANCAMENTO, and the budget's CD_ORCAMENTO fills CD_IMPORTACAO, the column the
            ' loop later orders and groups on. Item rows do not set X_SERVICO.
            If Funcoes.Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & CType(lbl_Cod.Text, String)) > 0 Then

                CnBanco.Execute("INSERT INTO " &
                            "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                "(CD_LANCAMENTO,       " &
                                "CD_ITEM, " &
                                "CD_LOTE, " &
                                "CD_VENDEDOR, " &
                                "CD_MATERIAL,     " &
                                "CD_USUARIO,         " &
                                "CD_TABELA_PRECO, " &
                                "VL_DESCONTO, " &
                                "PR_DESCONTO, " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "CD_CME, " &
                                "DS_CME, " &
                                "CD_IMPORTACAO, " &
                                "PR_COMISSAO, " &
                                "AL_ICMS, " &
                                "AL_IPI, " &
                                "PR_LUCRO_CALCULADO, " &
                                "VL_MARGEM_CALCULADA, " &
                                "PR_MARGEM_CALCULADA, " &
                                "CD_ALMOXARIFADO, " &
                                "DS_OBS, " &
                                "X_PROMOCAO, " &
                                "CD_NOME_PROMOCAO, " &
                                "DT_INICIO_PROMOCAO, " &
                                "DT_FIM_PROMOCAO)" &
                        "SELECT " &
                               "                                " & lbl_Cod.Text & ", " &
                                "CD_ITEM, " &
                                "CD_LOTE, " &
                                "CD_VENDEDOR, " &
                                "CD_MATERIAL, " &
                                CType(Codigo_Usuario, String) & ", " &
                                "CD_TABELA_PRECO, " &
                                "VL_DESCONTO, " &
                                "PR_DESCONTO, " &
                                "NR_QUANTIDADE, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "CD_CME, " &
                                "DS_CME, " &
                                "CD_ORCAMENTO,  " &
                                "PR_COMISSAO, " &
                                "AL_ICMS, " &
                                "AL_IPI, " &
                                "PR_LUCRO_CALCULADO, " &
                                "VL_MARGEM_CALCULADA, " &
                                "PR_MARGEM_CALCULADA, " &
                                "CD_ALMOXARIFADO, " &
                                "DS_OBS, " &
                                "X_PROMOCAO, " &
                                "CD_NOME_PROMOCAO, " &
                                "DT_INICIO_PROMOCAO, " &
                                "DT_FIM_PROMOCAO FROM DBO.SEL_ORCAMENTOS_ITENS " &
                            "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

                ' Lets the series lookup below know there are material lines. A budget with only
                ' services leaves it False.
                X_Gravar_Item = True

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
            Application.DoEvents()

            ' Services go into the same temporary table under the material column names:
            ' CD_SERVICO into CD_MATERIAL, DS_SERVICO into DS_MATERIAL. The literal 1 goes into
            ' X_SERVICO, which is how the loop tells a service row from an item row.
            If Funcoes.Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & CType(lbl_Cod.Text, String)) > 0 Then
                CnBanco.Execute("INSERT INTO " &
                    "DBO.TMP_IMPORTAR_LANCAMENTOS " &
                            "(CD_LANCAMENTO,       " &
                                    "CD_IMPORTACAO, " &
                                    "CD_VENDEDOR, " &
                                    "CD_ITEM, " &
                                    "CD_MATERIAL,    " &
                                    "CD_USUARIO,         " &
                                    "CD_CME, " &
                                    "DS_CME, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "AL_ISS, " &
                                    "PR_COMISSAO, " &
                                    "DS_OBS, " &
                                    "X_SERVICO, " &
                                    "VL_CUSTO_OS) " &
                            "SELECT " &
                                   "                                " & lbl_Cod.Text & ", " &
                                    "CD_ORCAMENTO,  " &
                                    "CD_VENDEDOR, " &
                                    "CD_ITEM, " &
                                    "CD_SERVICO, " &
                                    CType(Codigo_Usuario, String) & ", " &
                                    "CD_CME, " &
                                    "DS_CME, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "DS_SERVICO,  " &
                                    "DS_UNIDADE, " &
                                    "AL_ISS, " &
                                    "PR_COMISSAO, " &
                                    "DS_OBS, " &
                                    "1        , " &
                                    "VL_CUSTO_OS " &
                            "FROM DBO.SEL_ORCAMENTOS_SERVICOS " &
                            "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

            End If

            ' FIM GERAR DADOS NECESSÁRIO PARA GERAÇÃO FATURAMENTO

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF/NF-e."
            Application.DoEvents()

            Dim Cd_Serie_NF As String = ""

            ' Any material item makes the entry use CD_SERIE_PADRAO_NF, while a budget with only
            ' services uses CD_SERIE_PADRAO_NFS. Both come from the budget settings of the current
            ' company and branch.
            If X_Gravar_Item = True Then
                Cd_Serie_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & CType(Codigo_Empresa, String) &
                                                 " AND CD_FILIAL = " & CType(Codigo_Filial, String), "", "")
            Else
                Cd_Serie_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & CType(Codigo_Empresa, String) &
                                                 " AND CD_FILIAL = " & CType(Codigo_Filial, String), "", "")
            End If

            ' Without a numeric series no header can be written. This exit comes before
            ' Transacao_Iniciar, and the temporary rows just inserted remain until the per-user
            ' DELETE of the next run.
            If IsNumeric(Cd_Serie_NF) = False Then
                MsgBox("Nota Fiscal não pode ser Gerada!" & vbNewLine &
                   "Não Existe Nenhuma Série para NF/NF-e Cadastrado. Verifique as Configurações de Orçamento." & vbNewLine &
                   "[Menu / Faturamento / Orçamentos - Dav / Configurações]", vbExclamation, My.Application.Info.Title)

                Procedures.Loading_Fim(False)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()

            ' When the branch flag X_DATA_HORA_SAIDA_NF is set, DT_SAIDA and HR_SAIDA are taken
            ' from the server now. Otherwise both stay empty and the header stores DBNull for
            ' them.
            Dim X_Atualizar_Data_Saida_NF As Boolean = CType(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CType(Codigo_Filial, String) & " AND CD_EMPRESA = " & CType(Codigo_Empresa, String), "", ""), Boolean)
            Dim Dt_Saida = ""
            Dim Hr_Saida = ""

            If X_Atualizar_Data_Saida_NF = True Then

                Dt_Saida = CType(Funcoes.Busca_DataHora_Servidor(1), String)
                Hr_Saida = CType(Funcoes.Busca_DataHora_Servidor(3), String)

            End If

            Dim Tp_Destino_OS As String = ""

            ' Verifica_Importa_Obs_Item and Ajusta_NrItens both run before Transacao_Iniciar is
            ' called.
            Procedures.Verifica_Importa_Obs_Item(Me, 0)

            ' INICIO AJUSTA NRITENS
            Ajusta_NrItens()
            ' FIM AJUSTA NRITENS

            If Procedures.Transacao_Iniciar(Me) = False Then Exit Sub

            ' From here to Transacao_Finalizar the writes follow a successful Transacao_Iniciar; a
            ' False result exits before anything is written. The situation code passes through
            ' Double before entering SQL, so "3" is written as 3.
            If IsNumeric(Cd_Status_Situacao_Lancamento) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Orçamento."
                Application.DoEvents()

                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = " & CType(CType(Cd_Status_Situacao_Lancamento, Double), String) & " WHERE CD_ORCAMENTO = " & lbl_Cod.Text)

                ' Each change to a budget row is followed by GravarMD5 with the same key filter.
                ' Keep that pairing when adding writes to TBL_ORCAMENTOS.
                Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
            End If

            Dim Dt_Cadastro As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' One server timestamp fills both DT_CADASTRO and DT_ATUALIZACAO of the new header, so
            ' the two match.
            Dt_Cadastro = CType(Funcoes.Busca_DataHora_Servidor(4), String)

            Dim Cd_Prop_Compra As String = ""

            ' NR_IE_ST comes from Get_IE_ST_Entidade for the client, company and branch.
            ' NR_IND_PRES comes from the branch row of TBL_NOTAS_FATURAMENTO_CONFIGURACOES. A
            ' value that cannot convert to Integer throws into the Catch and rolls back.
            Dim NrIEEntidade As Object = Funcoes.Get_IE_ST_Entidade(CType(txt_Cliente.Text, Integer), Codigo_Empresa, Codigo_Filial, Me)
            Dim Nr_Ind_Pres As Integer = CType(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & CType(Codigo_Empresa, String) & " AND CD_FILIAL = " & CType(Codigo_Filial, String), "", ""), Integer)

            ' The header is written through a client-side ADO recordset with AddNew, so the key
            ' given to the new row can be read back after Update.
            Dim RsLancamento As New ADODB.Recordset
            RsLancamento.ActiveConnection = CnBanco
            RsLancamento.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The filter CD_LANCAMENTO = 0 opens the table's column layout for AddNew under a
            ' pessimistic lock. No returned row is edited.
            Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
            RsLancamento.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Sql = String.Empty

            RsLancamento.AddNew()

            RsLancamento.Fields("CD_USUARIO").Value = Codigo_Usuario
            RsLancamento.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            RsLancamento.Fields("CD_EMPRESA").Value = Codigo_Empresa
            RsLancamento.Fields("CD_FILIAL").Value = Codigo_Filial
            RsLancamento.Fields("CD_CLIENTE").Value = txt_Cliente.Text
            RsLancamento.Fields("CD_STATUS").Value = 1
            RsLancamento.Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
            RsLancamento.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
            RsLancamento.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
            RsLancamento.Fields("CD_FRETE").Value = txt_Frete.Text
            RsLancamento.Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
            RsLancamento.Fields("CD_SERIE_NF").Value = Cd_Serie_NF
            ' CD_STATUS 1 and CD_ORIGEM_DADOS 46 are fixed on every header this method creates.
            ' CD_ORCAMENTO links the entry to the budget and is what the already-billed check
            ' above looks for.
            RsLancamento.Fields("CD_ORIGEM_DADOS").Value = 46

            ' Empty exit date or time text is stored as DBNull.
            If Trim(Dt_Saida) <> "" Then
                RsLancamento.Fields("DT_SAIDA").Value = Dt_Saida
            Else
                RsLancamento.Fields("DT_SAIDA").Value = System.DBNull.Value
            End If

            If Trim(Hr_Saida) <> "" Then
                RsLancamento.Fields("HR_SAIDA").Value = Hr_Saida
            Else
                RsLancamento.Fields("HR_SAIDA").Value = System.DBNull.Value
            End If

            ' DS_ESPECIE and DS_MARCA are assigned only when the outer fields Ds_Especie_NFE and
            ' Ds_Marca_NFE hold text. Otherwise the new row keeps what the column default gives.
            If Trim(Ds_Especie_NFE) <> "" Then
                RsLancamento.Fields("DS_ESPECIE").Value = Ds_Especie_NFE
            End If

            If Trim(Ds_Marca_NFE) <> "" Then
                RsLancamento.Fields("DS_MARCA").Value = Ds_Marca_NFE
            End If

            ' CD_OBRA, CD_TRANSPORTADOR and CD_VENDEDOR_INDICADOR are stored only when their box
            ' holds a number. Any other text, including empty, becomes DBNull.
            If IsNumeric(txt_Obra.Text) = True Then
                RsLancamento.Fields("CD_OBRA").Value = txt_Obra.Text
            Else
                RsLancamento.Fields("CD_OBRA").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Transportador.Text) = True Then
                RsLancamento.Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
            Else
                RsLancamento.Fields("CD_TRANSPORTADOR").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) = True Then
                RsLancamento.Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
            Else
                RsLancamento.Fields("CD_VENDEDOR_INDICADOR").Value = System.DBNull.Value
            End If

            ' DT_EMISSAO takes the login's server date, not the budget's emission date in
            ' txt_DtEmissao.
            RsLancamento.Fields("DT_EMISSAO").Value = Dt_Servidor_Login
            RsLancamento.Fields("DT_CADASTRO").Value = Dt_Cadastro
            RsLancamento.Fields("DT_ATUALIZACAO").Value = Dt_Cadastro

            If Trim(Nr_Documento_Ordem_Compra) <> "" Then
                RsLancamento.Fields("NR_ORDEM_COMPRA").Value = Nr_Documento_Ordem_Compra
            Else
                RsLancamento.Fields("NR_ORDEM_COMPRA").Value = System.DBNull.Value
            End If

            ' Single quotes are stripped from the typed note. The NR_DOCUMENTO of grid row 1 is
            ' always appended after the label Nota de Transferência: a note "Entregar" with
            ' document 123 gives "Entregar Nota de Transferência: 123", and no note gives "Nota de
            ' Transferência: 123".
            If Trim(txt_OBS.Text) <> "" Then
                RsLancamento.Fields("DS_OBS").Value = Replace(txt_OBS.Text, "'", "") & " Nota de Transferência: " & dgv_Pesquisa.Rows(1).Cells("NR_DOCUMENTO").Value
            Else
                RsLancamento.Fields("DS_OBS").Value = "Nota de Transferência: " & dgv_Pesquisa.Rows(1).Cells("NR_DOCUMENTO").Value
            End If

            RsLancamento.Fields("NR_IE_ST").Value = NrIEEntidade
            RsLancamento.Fields("NR_IND_PRES").Value = Nr_Ind_Pres

            RsLancamento.Update()

            ' The new key is read right after Update and drives every later write. If it does not
            ' come back as a number, the IsNumeric check below skips the whole line-building
            ' block.
            CdLancamento = CType(RsLancamento.Fields("CD_LANCAMENTO").Value, String)

            RsLancamento.Close()
            RsLancamento = Nothing

            ' Cd_Importacao_Anterior remembers the last CD_IMPORTACAO whose header updates already
            ' ran. Ds_Obs_Grade_Tributaria collects the distinct tax-grid observation texts across
            ' all items.
            Dim Cd_Importacao_Anterior As String = ""
            Dim Ds_Obs_Grade_Tributaria As String = ""

            ' INICIO ATUALIZAR VALOR DO DESCONTO E INSERIR FINANCEIRO

            If IsNumeric(CdLancamento) = True Then

                'INICIO VERIFICAR SE RATEIA DESCONTO NO TOTAL DAS PARCELAS DO FATURAMENTO

                Procedures.Atualiza_Desconto_Financeiro(Me, X_Deduzir_Desconto_Financeiro, txt_Cliente.Text, CdLancamento)

                'FIM VERIFICAR SE RATEIA DESCONTO NO TOTAL DAS PARCELAS DO FATURAMENTO

                Dim rs As New ADODB.Recordset
                ' rsItem is reused under the alias RsProduto for each product's stock-nature
                ' lookup. It is closed when open and reopened per row.
                Dim rsItem As New ADODB.Recordset
                rsItem.ActiveConnection = CnBanco
                rsItem.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Rs_TMP is the same object as rs, not a copy. Setting the connection or cursor
                ' through one sets it for both, MoveNext on Rs_TMP advances the row read through
                ' rs, and closing Rs_TMP closes rs.
                Dim Rs_TMP As ADODB.Recordset = rs

                Rs_TMP.ActiveConnection = CnBanco
                Rs_TMP.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Rows are ordered by CD_IMPORTACAO so rows of the same budget are contiguous,
                ' which the Cd_Importacao_Anterior comparison at the end of the loop depends on.
                ' With the single budget inserted above, every row carries the same CD_IMPORTACAO.
                Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO, ISNULL(DS_OBS, '') AS DS_OBS FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                    "WHERE (CD_USUARIO = " & CType(Codigo_Usuario, String) & ") ORDER BY CD_IMPORTACAO"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                Sql = String.Empty

                If Rs_TMP.RecordCount > 0 Then

                    ' Items and services are numbered separately from 1 in reading order,
                    ' regardless of the CD_ITEM they had in the budget. Rows read as material,
                    ' service, material give items 1 and 2 and service 1.
                    Dim Nr_Item_NFS As String = ""
                    Dim Nr_Item_NF As Integer = 1
                    Dim Nr_Item_Servico As Integer = 1

                    Rs_TMP.MoveFirst()

                    ' Each temporary row becomes at most one note item or one service line. A
                    ' service row produces no line when Nr_FormaFaturarOrcamento is not 0.
                    Do While Not Rs_TMP.EOF

                        ' For a material, the stock nature copied from the budget item is tried
                        ' first. It is looked up by material, budget, item and user together.
                        If rs.Fields("X_SERVICO").Value = False Then

                            Cd_CME_Item_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rs_TMP.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & CType(Codigo_Usuario, String), "", "")
                            Ds_CME = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rs_TMP.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & CType(Codigo_Usuario, String), "", "")

                            ' Only when the budget item carries no numeric nature does the product
                            ' register decide, through the _DUF or _FUF pair chosen by Tp_Pessoa.
                            ' A DBNull column yields an empty code, which the check below rejects.
                            If IsNumeric(Cd_CME_Item_NF) = False Then
                                Dim RsProduto As ADODB.Recordset = rsItem
                                If RsProduto.State = 1 Then RsProduto.Close()

                                Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & ")"
                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsItem, Sql)

                                Sql = String.Empty

                                If Tp_Pessoa = Ds_UF Then

                                    If Not IsDBNull(RsProduto.Fields("CD_CME_DUF").Value) Then
                                        Cd_CME_Item_NF = CType(RsProduto.Fields("CD_CME_DUF").Value, String)
                                    Else
                                        Cd_CME_Item_NF = ""
                                    End If

                                    If Not IsDBNull(RsProduto.Fields("DS_CME_DUF").Value) Then
                                        Ds_CME = CType(RsProduto.Fields("DS_CME_DUF").Value, String)
                                    Else
                                        Ds_CME = ""
                                    End If

                                Else

                                    If Not IsDBNull(RsProduto.Fields("CD_CME_FUF").Value) Then
                                        Cd_CME_Item_NF = CType(RsProduto.Fields("CD_CME_FUF").Value, String)
                                    Else
                                        Cd_CME_Item_NF = ""
                                    End If

                                    If Not IsDBNull(RsProduto.Fields("DS_CME_FUF").Value) Then
                                        Ds_CME = CType(RsProduto.Fields("DS_CME_FUF").Value, String)
                                    Else
                                        Ds_CME = ""
                                    End If

                                End If

                                ' The alias is closed and released; the next row that needs it
                                ' reopens rsItem through Abrir_RecordSet.
                                RsProduto.Close()
                                RsProduto = Nothing

                            End If

                            ' A material still without a numeric nature ends the whole run. The
                            ' transaction is cancelled before the message is shown, and the shared
                            ' temporary recordset is closed through Rs_TMP.
                            If IsNumeric(Cd_CME_Item_NF) = False Then

                                Procedures.Transacao_Cancelar(Me)

                                MsgBox("Natureza do Estoque do Produto: " & Rs_TMP.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine &
                                       "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", vbExclamation, My.Application.Info.Title)

                                Rs_TMP.Close()
                                rs = Nothing

                                Exit Sub

                            End If

                        End If

                        ' INICIO CONFIGURAÇÕES DE ORCAMENTOS
                        If Nr_FormaFaturarOrcamento = 0 Then

                            ' Services get the same two-step nature lookup and the same abort as
                            ' materials, but only in form 0, since only that form writes service
                            ' lines.
                            If rs.Fields("X_SERVICO").Value = True Then

                                Cd_CME_Item_NF = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rs_TMP.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & CType(Codigo_Usuario, String), "", "")
                                Ds_CME = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & Rs_TMP.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & CType(Codigo_Usuario, String), "", "")

                                If IsNumeric(Cd_CME_Item_NF) = False Then
                                    Dim RsProduto As ADODB.Recordset = rsItem
                                    If RsProduto.State = 1 Then RsProduto.Close()

                                    Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & ")"
                                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsItem, Sql)

                                    Sql = String.Empty

                                    If Tp_Pessoa = Ds_UF Then

                                        If Not IsDBNull(RsProduto.Fields("CD_CME_DUF").Value) Then
                                            Cd_CME_Item_NF = CType(RsProduto.Fields("CD_CME_DUF").Value, String)
                                        Else
                                            Cd_CME_Item_NF = ""
                                        End If

                                        If Not IsDBNull(RsProduto.Fields("DS_CME_DUF").Value) Then
                                            Ds_CME = CType(RsProduto.Fields("DS_CME_DUF").Value, String)
                                        Else
                                            Ds_CME = ""
                                        End If

                                    Else

                                        If Not IsDBNull(RsProduto.Fields("CD_CME_FUF").Value) Then
                                            Cd_CME_Item_NF = CType(RsProduto.Fields("CD_CME_FUF").Value, String)
                                        Else
                                            Cd_CME_Item_NF = ""
                                        End If

                                        If Not IsDBNull(RsProduto.Fields("DS_CME_FUF").Value) Then
                                            Ds_CME = CType(RsProduto.Fields("DS_CME_FUF").Value, String)
                                        Else
                                            Ds_CME = ""
                                        End If

                                    End If

                                    RsProduto.Close()
                                    RsProduto = Nothing

                                End If

                                If IsNumeric(Cd_CME_Item_NF) = False Then

                                    Procedures.Transacao_Cancelar(Me)

                                    MsgBox("Natureza do Estoque do Serviço: " & Rs_TMP.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine &
                                           "Favor Verificar Configurações [Menu / Estoque / Cadastros / Serviços].", vbExclamation, My.Application.Info.Title)

                                    Rs_TMP.Close()
                                    rs = Nothing

                                    Exit Sub

                                End If

                            End If

                        End If

                        ' FIM CONFIGURAÇÕES DE ORCAMENTOS

                        If IsNumeric(Rs_TMP.Fields("CD_IMPORTACAO").Value) = True Then
                            ' Al_Icms starts from the rate stored on the temporary row, and for
                            ' materials the tax grid below may replace it. The INSS, IRRF and CSLL
                            ' rates are set to zero in both branches, so service lines always
                            ' carry 0 for those three.
                            Al_Icms = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rs_TMP.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rs.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & CType(Codigo_Usuario, String), "", "")

                            Al_INSS = "0,00"
                            Al_IRRF = "0,00"
                            Al_CSLL = "0,00"

                        Else
                            Al_Icms = "0,00"

                            Al_INSS = "0,00"
                            Al_IRRF = "0,00"
                            Al_CSLL = "0,00"

                        End If

                        ' PIS and COFINS rates are reset for every row and replaced only when the
                        ' grid gives a value above zero. An item without a grid row is written
                        ' with 0 for both.
                        Al_PIS = "0"
                        Al_COFINS = "0"

                        ' Only materials consult the tax grid; service rows keep the nature and
                        ' rates found so far.
                        If rs.Fields("X_SERVICO").Value = False Then

                            ' The tax grid for this client, product and Tp_Pessoa can supply the
                            ' nature, ICMS rates, substitution margin, reduction and PIS/COFINS
                            ' rates. Only the first row of the first table is read.
                            dsGradeTributaria = Funcoes.Get_Grade_Tributaria(Me, "", txt_Cliente.Text, CType(rs.Fields("CD_MATERIAL").Value, String), Tp_Pessoa, False, 0, 0)

                            If dsGradeTributaria.Tables.Count > 0 Then
                                If dsGradeTributaria.Tables(0).Rows.Count > 0 Then

                                    ' The grid's output nature overrides the one found above only
                                    ' when it is numeric. An empty grid nature keeps the budget or
                                    ' product nature.
                                    If IsNumeric(dsGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) = True Then
                                        Cd_CME_Item_NF = dsGradeTributaria.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                                        Ds_CME = dsGradeTributaria.Tables(0).Rows(0)("DS_CME_SAIDA").ToString
                                    End If

                                    ' A positive reduction in the grid wins. Otherwise
                                    ' Validar_Reducao is asked for the product with the current
                                    ' value passed in. The same call covers a grid with no rows or
                                    ' no tables.
                                    If CType(dsGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString, Double) > 0 Then
                                        PrReducao = dsGradeTributaria.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
                                        PrReducao = Funcoes.Validar_Reducao(Me, CType(Rs_TMP.Fields("CD_MATERIAL").Value, String), PrReducao)
                                    End If

                                    PrMargemSituacaoTributaria = dsGradeTributaria.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    Al_Icms = dsGradeTributaria.Tables(0).Rows(0)("AL_ICMS").ToString
                                    Al_Icms_Subst = dsGradeTributaria.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString

                                    If CType(dsGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString, Double) > 0 Then
                                        Al_PIS = dsGradeTributaria.Tables(0).Rows(0)("AL_PIS").ToString
                                    End If

                                    If CType(dsGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString, Double) > 0 Then
                                        Al_COFINS = dsGradeTributaria.Tables(0).Rows(0)("AL_COFINS").ToString
                                    End If

                                    ' Each observation text is collected once: it is appended
                                    ' after a comma only if the collected string does not already
                                    ' contain it. Grid texts A, B, A in that order give "A, B". A
                                    ' text contained inside one already collected is also skipped.
                                    If Trim(dsGradeTributaria.Tables(0).Rows(0)("DS_OBSERVACOES").ToString) <> "" AndAlso Ds_Obs_Grade_Tributaria.ToString.IndexOf(dsGradeTributaria.Tables(0).Rows(0)("DS_OBSERVACOES").ToString) < 0 Then
                                        If Trim(Ds_Obs_Grade_Tributaria) = "" Then
                                            Ds_Obs_Grade_Tributaria = dsGradeTributaria.Tables(0).Rows(0)("DS_OBSERVACOES").ToString
                                        Else
                                            Ds_Obs_Grade_Tributaria = Ds_Obs_Grade_Tributaria & ", " & dsGradeTributaria.Tables(0).Rows(0)("DS_OBSERVACOES").ToString
                                        End If
                                    End If

                                Else
                                    PrReducao = Funcoes.Validar_Reducao(Me, CType(Rs_TMP.Fields("CD_MATERIAL").Value, String), PrReducao)
                                End If
                            Else
                                PrReducao = Funcoes.Validar_Reducao(Me, CType(Rs_TMP.Fields("CD_MATERIAL").Value, String), PrReducao)
                            End If

                        End If

                        If rs.Fields("X_SERVICO").Value = False Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()

                            ' One temporary row becomes one note item. The SELECT copies most
                            ' values from the temporary row, while the entry code, the new item
                            ' number, the nature and the rates come from this loop. The vendor is
                            ' the row's own when above zero, otherwise the form's; a NULL row
                            ' vendor also falls to the form's value, since NULL > 0 is not true in
                            ' SQL. The row's DS_OBS becomes DS_INFO_ADICIONAL_NFE.
                            CnBanco.Execute("INSERT INTO " &
                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                "(CD_LANCAMENTO, " &
                                "CD_ITEM, " &
                                "CD_VENDEDOR, " &
                                "CD_MATERIAL, " &
                                "CD_USUARIO, " &
                                "CD_USUARIOAT, " &
                                "CD_CME, " &
                                "DS_CME, " &
                                "CD_ENTIDADE_VENDA_ORDEM, " &
                                "CD_TIPO_EMBALAGEM, " &
                                "CD_TABELA_PRECO, " &
                                "CD_LOTE, " &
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
                                "VL_DESCONTO_ITEM, " &
                                "PR_DESCONTO, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "PR_LUCRO_CALCULADO, " &
                                "VL_MARGEM_CALCULADA, " &
                                "PR_MARGEM_CALCULADA, " &
                                "CD_ALMOXARIFADO, " &
                                "PR_COMISSAO, " &
                                "X_PROMOCAO, " &
                                "CD_NOME_PROMOCAO, " &
                                "DT_INICIO_PROMOCAO, " &
                                "DT_FIM_PROMOCAO, " &
                                "DS_INFO_ADICIONAL_NFE, " &
                                "DT_ATUALIZACAO) " &
                            "SELECT " &
                                   "                                   " & CType(CdLancamento, String) & ", " &
                                "" & CType(Nr_Item_NF, String) & ", " &
                                "CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR " &
                                "ELSE " & CType(txt_Vendedor.Text, String) & " END, " &
                                "CD_MATERIAL, " &
                                CType(Codigo_Usuario, String) & ", " &
                                CType(Codigo_Usuario, String) & ", " &
                                "" & Cd_CME_Item_NF & ", " &
                                "'" & Replace(Ds_CME, "'", "''") & "', " &
                                "CD_ENTIDADE_VENDA_ORDEM, " &
                                "CD_TIPO_EMBALAGEM, " &
                                "CD_TABELA_PRECO, " &
                                "CD_LOTE, " &
                                "NR_QUANTIDADE, " &
                                "" & Replace(CType(CType(Al_Icms, Double), String), ",", ".") & ", " &
                                "" & Replace(CType(CType(Al_PIS, Double), String), ",", ".") & " , " &
                                "" & Replace(CType(CType(Al_COFINS, Double), String), ",", ".") & " , " &
                                "" & Replace(CType(CType(Al_Icms_Subst, Double), String), ",", ".") & ", " &
                                "" & Replace(CType(CType(PrMargemSituacaoTributaria, Double), String), ",", ".") & ", " &
                                "" & Replace(CType(CType(PrReducao, Double), String), ",", ".") & ", " &
                                "AL_IPI, " &
                                "VL_UNITARIO, " &
                                "VL_TOTAL, " &
                                "VL_DESCONTO, " &
                                "     PR_DESCONTO, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "PR_LUCRO_CALCULADO, " &
                                "VL_MARGEM_CALCULADA, " &
                                "PR_MARGEM_CALCULADA, " &
                                "CD_ALMOXARIFADO, " &
                                "PR_COMISSAO, " &
                                "X_PROMOCAO, " &
                                "CD_NOME_PROMOCAO, " &
                                "DT_INICIO_PROMOCAO, " &
                                "DT_FIM_PROMOCAO, " &
                                "DS_OBS, " &
                                "            GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                            "WHERE CD_USUARIO = " & CType(Codigo_Usuario, String) & " " &
                            "AND CD_ITEM = " & rs.Fields("CD_ITEM").Value)

                            ' GravarMD5 runs for the item just inserted, keyed by entry and new
                            ' item number, and again after the later note update of that row.
                            Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", CdLancamento, Nr_Item_NF), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                            ' Tax rules run on this single item right after its insert, so they
                            ' see the rates written above.
                            Funcoes.Regra_Calculo_Impostos(Me, CType(CdLancamento, String), Nr_Item_NF, 1, False)

                            ' INICIO ATUALIZAR DIL_OBS_NOTA DA NOTA

                            If X_Regra_OBS_Gerar_NF = True Then
                                ' When X_Regra_OBS_Gerar_NF is set, a rule-based note is appended
                                ' to DS_INFO_ADICIONAL_NFE unless the row's own DS_OBS already
                                ' contains it. A NULL column receives the note alone; otherwise
                                ' the note follows a space.
                                Ds_Observacao_Nota = Funcoes.Get_Regra_OBS_NF_Item(CdLancamento, CType(Nr_Item_NF, String), "", 1)

                                If Trim(Ds_Observacao_Nota) <> "" Then
                                    If rs.Fields("DS_OBS").Value.ToString.IndexOf(Ds_Observacao_Nota) < 0 Then
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                        Application.DoEvents()

                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET DS_INFO_ADICIONAL_NFE = " &
                                                                    "CASE " &
                                                                    "WHEN DS_INFO_ADICIONAL_NFE IS NULL THEN '" & Replace(Ds_Observacao_Nota, "'", "''") & "' " &
                                                                "ELSE " &
                                                                    "DS_INFO_ADICIONAL_NFE + ' " & Replace(Ds_Observacao_Nota, "'", "''") & "' " &
                                                                "END " &
                                                                "WHERE CD_LANCAMENTO = " & CdLancamento & " AND CD_ITEM = " & CType(Nr_Item_NF, String))

                                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", CdLancamento, Nr_Item_NF), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                                    End If
                                End If

                            End If

                            ' Lei_Transparencia_Itens runs last for the item, after the rates, tax
                            ' rules and notes are in place. Only then does the item counter
                            ' advance.
                            Procedures.Lei_Transparencia_Itens(Me, "", CdLancamento, CType(Nr_Item_NF, String))
                            ' FIM ATUALIZAR DIL_OBS_NOTA DA NOTA

                            Nr_Item_NF = Nr_Item_NF + 1

                        Else

                            ' Service lines exist only in form 0. In any other form a service row
                            ' skips straight to the header updates without writing a line.
                            If Nr_FormaFaturarOrcamento = 0 Then

                                'SERVICOS

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                   ' VL_TOTAL fills both VL_TOTAL and VL_BASE_ISS, so the ISS base
                                   ' equals the line total. IRRF, INSS and CSLL get the zero rates
                                   ' set above, and the vendor follows the same CASE as for items.
                                   CnBanco.Execute("INSERT INTO " &
                                "DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                   "(CD_LANCAMENTO, " &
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
                                   "VL_BASE_ISS, " &
                                   "AL_ISS, " &
                                   "AL_IRRF, " &
                                   "AL_INSS, " &
                                   "AL_CSLL, " &
                                   "DS_SERVICO, " &
                                   "DS_UNIDADE, " &
                                   "DS_INFO_ADICIONAL_NFE, " &
                                   "PR_COMISSAO, " &
                                   "DT_ATUALIZACAO, " &
                                   "VL_CUSTO_OS) " &
                                "SELECT " &
                                         "                                      " & CType(CdLancamento, String) & ", " &
                                         "" & CType(Nr_Item_Servico, String) & ", " &
                                         "CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR " &
                                         "ELSE " & CType(txt_Vendedor.Text, String) & " END, " &
                                         "CD_MATERIAL, " &
                                         CType(Codigo_Usuario, String) & ", " &
                                         CType(Codigo_Usuario, String) & ", " &
                                         "" & Cd_CME_Item_NF & ", " &
                                         "'" & Replace(Ds_CME, "'", "''") & "', " &
                                         "NR_QUANTIDADE, " &
                                         "VL_UNITARIO, " &
                                         "VL_TOTAL, " &
                                         "VL_TOTAL,    " & _
                                "AL_ISS, " &
                                "" & Replace(CType(CType(Al_IRRF, Double), String), ",", ".") & ", " &
                                "" & Replace(CType(CType(Al_INSS, Double), String), ",", ".") & ", " &
                                "" & Replace(CType(CType(Al_CSLL, Double), String), ",", ".") & ", " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "DS_OBS, " &
                                "               PR_COMISSAO, " &
                                "          GETDATE() ," &
                                "          VL_CUSTO_OS FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "WHERE CD_USUARIO = " & CType(Codigo_Usuario, String) & " " &
                                   "AND CD_ITEM = " & rs.Fields("CD_ITEM").Value & "")

                                ' Transparency data is filled for the new service line, and only
                                ' then does the service counter advance.
                                Procedures.Lei_Transparencia_Servicos(Me, "", CdLancamento, CType(Nr_Item_Servico, String))
                                Nr_Item_Servico = Nr_Item_Servico + 1
                            End If

                        End If

                        ' The header adjustments below run once per distinct CD_IMPORTACAO: the
                        ' first row of a budget differs from Cd_Importacao_Anterior, and later
                        ' rows of that budget match it. With one budget of three rows they run on
                        ' the first row only, so discount, other costs and freight are added once.
                        If IsNumeric(Rs_TMP.Fields("CD_IMPORTACAO").Value) = True Then

                            If Cd_Importacao_Anterior <> Rs_TMP.Fields("CD_IMPORTACAO").Value.ToString() Then
                                Cd_Importacao_Anterior = Rs_TMP.Fields("CD_IMPORTACAO").Value

                                'INICIO ALTERAR STATUS DO ORÇAMENTO

                                frm_Principal.st_Status.Text = "Atualizando Status do Orçamento."
                                Application.DoEvents()

                                ' The source budget gets CD_STATUS 2 inside the transaction,
                                ' followed by its GravarMD5.
                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & Cd_Importacao_Anterior)
                                Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cd_Importacao_Anterior), "TBL_ORCAMENTOS", "")

                                'FIM ALTERAR STATUS DO ORÇAMENTO

                                'INICIO INSERIR DADOS VALOR NOTA
                                If CType(txt_VlDesconto.Text, Double) > 0 Then
                                    ' Discount, other costs and freight from the form are added to
                                    ' the header's current value, not assigned, and only when
                                    ' above zero. Text that cannot convert to Double throws into
                                    ' the Catch.
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                                    Application.DoEvents()

                                    ' The amount goes through Double and the comma is swapped for
                                    ' a dot, so a discount of 10,5 is added as 10.5.
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & CType(Replace(CType(CType(txt_VlDesconto.Text, Double), String), ",", "."), String) & " WHERE CD_LANCAMENTO = " & CdLancamento)
                                End If

                                If CType(txt_VlOutras.Text, Double) > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor de Outras."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_OUTRAS = VL_OUTRAS + " & CType(Replace(CType(CType(txt_VlOutras.Text, Double), String), ",", "."), String) & " WHERE CD_LANCAMENTO = " & CdLancamento)
                                End If

                                If CType(txt_VlFrete.Text, Double) > 0 Then
                                    frm_Principal.st_Status.Text = "Atualizando Valor do Frete."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = VL_FRETE + " & CType(Replace(CType(CType(txt_VlFrete.Text, Double), String), ",", "."), String) & " WHERE CD_LANCAMENTO = " & CdLancamento)
                                End If

                                Dim Ds_Info_Adicional_Importacao_Orcamentos As String = ""
                                ' The origin note always names the budget. The Carteira, FrPagto
                                ' and Vendedor labels are appended only when the matching
                                ' X_OBS_..._NF flag is set, each followed by a space.
                                Ds_Info_Adicional_Importacao_Orcamentos = "Importado Orcamento Nr. " & Cd_Importacao_Anterior & " "

                                If X_OBS_Carteira_NF = True Then
                                    Ds_Info_Adicional_Importacao_Orcamentos = Ds_Info_Adicional_Importacao_Orcamentos & "Carteira: " & lbl_Carteira.Text & " "
                                End If

                                If X_OBS_FrPagto_NF = True Then
                                    Ds_Info_Adicional_Importacao_Orcamentos = Ds_Info_Adicional_Importacao_Orcamentos & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                                End If

                                If X_OBS_Vendedor_NF = True Then
                                    Ds_Info_Adicional_Importacao_Orcamentos = Ds_Info_Adicional_Importacao_Orcamentos & "Vendedor: " & lbl_Vendedor.Text & " "
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' The note is appended to the header's DS_OBS after a space, with
                                ' single quotes doubled so they stay inside the SQL literal.
                                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Replace(Ds_Info_Adicional_Importacao_Orcamentos, "'", "''") & "' WHERE CD_LANCAMENTO = " & CdLancamento)

                            End If

                        End If

                        ' Keeps the form responsive between rows of a long budget.
                        System.Windows.Forms.Application.DoEvents()

                        Rs_TMP.MoveNext()
                    Loop

                End If

                'INICIO ATUALIZAR DS OBS SOMENTE INFO_ADICIONAL DO NCM
                If Trim(Ds_Obs_Grade_Tributaria) <> "" Then
                    ' The collected tax-grid observations are appended to the header once, after
                    ' all lines, not once per item.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                    Application.DoEvents()
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Replace(Ds_Obs_Grade_Tributaria, "'", "''") & "' WHERE CD_LANCAMENTO = " & CdLancamento)
                End If
                'FIM ATUALIZAR DS OBS SOMENTE INFO_ADICIONAL DO NCM

                Rs_TMP.Close()
                rs = Nothing
                rsItem = Nothing

                ' A single GravarMD5 for the header follows every header update made inside the
                ' loop.
                Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CdLancamento), "TBL_NOTAS_FATURAMENTO", "")

                'FIM ATUALIZAR VALOR DO DESCONTO E INSERIR FINANCEIRO
                Rs_TMP = Nothing

                'INICIO INSERT PARCELAS
                If Nr_FormaFaturarOrcamento = 0 Then

                    ' Installments are copied only in form 0, and only when the loop saw a numeric
                    ' CD_IMPORTACAO. That budget's TBL_ORCAMENTOS_PARCELAS rows are the ones read.
                    If IsNumeric(Cd_Importacao_Anterior) = True Then

                        Dim rsParcelas As New ADODB.Recordset
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                        Application.DoEvents()

                        rsParcelas.ActiveConnection = CnBanco
                        rsParcelas.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        Sql = "SELECT * FROM DBO.TBL_ORCAMENTOS_PARCELAS " &
                                "WHERE (CD_ORCAMENTO = " & Cd_Importacao_Anterior & ")"

                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsParcelas, Sql)

                        Sql = String.Empty

                        ' A budget without installments leaves the entry without any; the
                        ' recordset is still closed below.
                        If rsParcelas.RecordCount > 0 Then
                            rsParcelas.MoveFirst()

                            ' Each budget installment becomes one entry installment with the same
                            ' number, due date and value. The date goes as yyyy-MM-dd text through
                            ' CONVERT style 102, and the value's comma is swapped for a dot, so
                            ' 150,75 is sent as 150.75. A DBNull date or value fails the
                            ' conversion and throws into the Catch.
                            Do While Not rsParcelas.EOF

                                'INICIO COLOCAR PARCELAS NO FINANCEIRO

                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_PARCELAS " &
                                "   (    CD_LANCAMENTO, " &
                                "        CD_USUARIO, " &
                                "        CD_USUARIOAT, " &
                                "        DT_ATUALIZACAO, " &
                                "        NR_PARCELA, " &
                                "        DT_VENCIMENTO, " &
                                "        VL_PARCELA)" &
                                "VALUES" &
                                "                                         " &
                                "(" & CdLancamento & ", " &
                                CType(Codigo_Usuario, String) & ", " &
                                CType(Codigo_Usuario, String) & ", " &
                                "GETDATE(), " & rsParcelas.Fields("NR_PARCELA").Value & ", " &
                                "CONVERT(DATETIME, " & "'" & CType(Format(CType(rsParcelas.Fields("DT_VENCIMENTO").Value, Date), "yyyy-MM-dd"), String) & "', 102), " &
                                Replace(CType(rsParcelas.Fields("VL_PARCELA").Value, String), ",", ".") & ")")

                                ' FIM COLOCAR PARCELAS NO FINANCEIRO

                                System.Windows.Forms.Application.DoEvents()

                                rsParcelas.MoveNext()

                            Loop

                        End If

                        rsParcelas.Close()
                        rsParcelas = Nothing

                    End If

                End If

            End If

            ' FIM INSERT PARCELAS

            Dim rsOs As New ADODB.Recordset

            ' INICIO ALTERAR STATUS DA ORDEM DE SERVICO

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Serviço Vinculado."
            ' rsOs is reused for two lookups of linked service orders. Both lookups set CD_STATUS
            ' 2 on the order and follow the update with GravarMD5.
            Application.DoEvents()

            rsOs.ActiveConnection = CnBanco
            rsOs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' First pass: every service order whose own CD_ORCAMENTO points to this budget.
            Sql = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO " &
                    "WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsOs, Sql)

            Sql = String.Empty

            ' After opening, the recordset is positioned on its first row, so this loop needs no
            ' MoveFirst.
            If rsOs.RecordCount > 0 Then
                Do While Not rsOs.EOF

                    If IsNumeric(rsOs.Fields("CD_ORCAMENTO").Value) = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço [" & rsOs.Fields("CD_ORDEM").Value & "] Vinculada."
                        Application.DoEvents()

                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & rsOs.Fields("CD_ORDEM").Value)
                        Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", rsOs("CD_ORDEM").Value), "TBL_ORDEM_SERVICO", "")

                    End If

                    rsOs.MoveNext()
                Loop

            End If

            ' FIM ATUALIZAR STATUS DA ORDEM DE SERVICO

            ' INICIO ALTERAR STATUS ORDEM DE SERVICO NO ORCAMENTO

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Serviço Vinculado."
            Application.DoEvents()

            ' Closed before reuse, because the second lookup opens the same recordset object.
            If rsOs.State = 1 Then rsOs.Close()

            ' Second pass: the order the budget itself points to through CD_ORDEM_SERVICO, which
            ' may or may not be among the orders found above. An order found both ways receives
            ' the same status twice.
            Sql = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS " &
             "WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsOs, Sql)

            Sql = String.Empty

            If rsOs.RecordCount > 0 Then

                ' Only a numeric link is followed, so a budget with no linked order skips the
                ' update.
                If IsNumeric(rsOs.Fields("CD_ORDEM_SERVICO").Value) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Serviço [" & rsOs.Fields("CD_ORDEM_SERVICO").Value & "] Vinculada."
                    Application.DoEvents()

                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & rsOs.Fields("CD_ORDEM_SERVICO").Value)
                    Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", rsOs("CD_ORDEM_SERVICO").Value), "TBL_ORDEM_SERVICO", "")

                End If

            End If

            rsOs.Close()
            rsOs = Nothing

            ' FIM ALTERAR STATUS ORDEM DE SERVICO NO ORCAMENTO

            Dim Ds_Msg As String = "LANÇAMENTO DE VENDA GERADO COM SUCESSO!"

            ' Commit happens here. If it fails, the method exits, so the log, stored procedures,
            ' tax check and grid update only follow a committed entry.
            If Procedures.Transacao_Finalizar(Me) = False Then Exit Sub

            Ds_Msg = Ds_Msg & vbNewLine & "Código de Lançamento Número: " & CdLancamento


            ' The log is written against the budget code, naming this method as the source.
            Procedures.Gravar_Log_Manual(CType(lbl_Cod.Text, Long), "TBL_ORCAMENTOS", "", "GEROU NOTA FATURAMENTO - FUNCAO: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Me)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' Both stored procedures take the committed entry after Transacao_Finalizar: cost
            ' rateio runs first, then the totals.
            CnBanco.Execute("EXEC SP_RATEIO_CUSTO_NOTAS_FATURAMENTO " & CdLancamento)
            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_FATURAMENTO " & CdLancamento)

            ' The tax rule check runs on the whole entry once its totals have been recalculated.
            Funcoes.Verifica_Regra_Impostos(Me, CdLancamento, 1)

            'INICIO ROTINAS GERAR NOTA COM ITEM

            dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value = CdLancamento
            ' The new code and series go into grid row 3, which Get_Dados_NF_Faturamento reads
            ' back below.
            dgv_Pesquisa.Rows(3).Cells("CD_SERIE_NF").Value = Cd_Serie_NF


            ' This outer flag is set after a committed generation, before Documento_NotaFiscal is
            ' called.
            X_Gerar_NF_Faturamento = True

            'DOCUMENTO NOTA FISCAL

            Dim Cd_Erro As String = ""

            ' Documento_NotaFiscal receives the new entry code, with Cd_Erro passed by reference
            ' for it to fill.
            Documento_NotaFiscal(False, False, CdLancamento, Cd_Erro)

            ' Reloads the entry's data from the value placed in row 3, then clears the locals
            ' holding the entry and budget codes.
            Get_Dados_NF_Faturamento(dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value)
            CdLancamento = String.Empty
            Cd_Importacao_Anterior = String.Empty

            'FIM DADOS DA NOTA FATURAMENTO

        Catch ex As Exception
            ' The rollback has its own Try, so any exception raised while cancelling is swallowed
            ' and the original exception is the one reported below.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            ' The report carries this method's name, so the error can be traced back to the
            ' billing generation.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
