' Finalizes a saved purchase-invoice entry, keyed by the number in lbl_Cod. It first runs a chain
' of checks on status, referenced transport notes, installments, pending and done product
' conferences, lots, purchase-order quantity and serial numbers, and each check can end the method
' with a message. After the user confirms, it saves the form, checks the user's cash history and
' sets CD_STATUS to 2. Only then does it generate the financial records, apportion and round
' costs, update supplier, material and stock data, and post accounting. It ends by reloading the
' entry, storing the XML and optionally printing. Other forms it opens are told which caller
' opened them through the shared frm_Nome and frm_Chamou values, and any exception goes to the
' single Catch.
Option Explicit On

Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Estoques
Imports Mivorio.Empresarial.Entities.Exportacoes.Siproquin
Imports Mivorio.Empresarial.Entities.Fiscais
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Negocios.Interfaces.Servicos
Imports Mivorio.Empresarial.UI

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub Finaliza_Lancamento()
        Try
            ' Every later query builds its WHERE clause from lbl_Cod.Text, so a non-numeric code
            ' ends the method before any of them runs.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' ed_Status.Text is compared as a number through implicit conversion. Both 2 and 99
            ' count as finalized. Status 2 is the value this method writes further down, so a
            ' second run on the same entry stops here.
            If ed_Status.Text = 2 Or ed_Status.Text = 99 Then
                MsgBox("LANÇAMENTO JÁ ESTA FINALIZADO.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' The IsNumeric test comes first so that the numeric comparison below cannot fail on
            ' empty or text input. For codes 8 and 57, missing rows in the transport-note
            ' reference table only raise a warning, and OK lets finalization go on.
            If IsNumeric(txt_Sintegra.Text) Then
                If txt_Sintegra.Text = 8 OrElse txt_Sintegra.Text = 57 Then
                    If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", $"CD_ENTRADA = {lbl_Cod.Text}") <= 0 Then
                        If MessageBox.Show($"Não foram referenciadas as notas fiscais do conhecimento de transporte em Detalhamento \ Informar Notas Fiscais - Conhecimento de Transporte.{Environment.NewLine}Pressione OK para prosseguir com a finalização ou Cancelar para voltar para edição da lançamento.", "Atenção", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub
                    End If
                End If
            End If

            ' The payment form's CD_TIPO_PAGAMENTO decides which checks and financial steps run;
            ' ToInteger turns an empty or non-numeric field into 0. For type 1, a warning appears
            ' only when the entry has no installments and the payment form has no day rows either;
            ' its default button is No.
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & ToInteger(txt_FrPagto.Text, 0), "", "") = 1 Then
                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & ToInteger(txt_FrPagto.Text, 0)) <= 0 Then
                        If MsgBox("Atenção!!! A Forma de Pagamento Utilizada não Configurada para Gerar Parcelas Financeiras." & vbNewLine & vbNewLine &
                                  "Confirma Continuar Lançamento?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                    End If
                End If
            End If

            ' X_NF_Emitida is set only when the X_Conferencia_TRF flag is on and the entry's
            ' CD_NOTA_EMITIDA holds a number. It then forces the conference check below even if
            ' X_Conferencia_Produto is off.
            Dim X_NF_Emitida As Boolean = False
            If X_Conferencia_TRF = True Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se é Transferência."
                Application.DoEvents()

                If IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_NOTA_EMITIDA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & lbl_Cod.Text, "", "")) = True Then
                    X_NF_Emitida = True
                End If
            End If

            ' Any conference for this entry that still has CD_STATUS = 1 blocks finalization, and
            ' its code is shown to the user.
            Dim X_Idx_Conferencia As String
            If X_Gerar_Conferencia_Importar_XML = True Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se tem Conferência Pendente."
                Application.DoEvents()

                X_Idx_Conferencia = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONFERENCIA", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA", "CD_STATUS = 1 AND CD_ENTRADA = " & lbl_Cod.Text, "", "")
                If IsNumeric(X_Idx_Conferencia) Then
                    MsgBox("Existe Conferência de Produtos Pendente para o Lançamento Atual!" & vbNewLine &
                           "Processo não pode Continuar." & vbNewLine &
                           "Conferência: " & X_Idx_Conferencia, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' frm_Nome is set before the conference form is shown, with the suffix _TRF when the
            ' entry has an emitted note. It is cleared only after the conferred check passes.
            If X_Conferencia_Produto = True Or X_NF_Emitida = True Then

                If X_NF_Emitida = True Then
                    frm_Nome = Me.Name & "_TRF"
                Else
                    frm_Nome = Me.Name
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Lançamento está Autorizado."
                Application.DoEvents()

                ' X_CONFERIDO is read once to decide whether to offer the conference form. It is
                ' read again after that form has been shown, and only the second read decides
                ' whether the process may continue.
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_CONFERIDO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & lbl_Cod.Text, "", "") = False Then
                    If MsgBox("Produtos do Lançamento Atual não Conferidos!" & vbNewLine &
                              "Confirma Conferência dos Produtos Agora?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                    Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos)
                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Lançamento está Autorizado."
                Application.DoEvents()

                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_CONFERIDO", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & lbl_Cod.Text, "", "") = False Then
                    MsgBox("Não foi Realizada a Conferência de Produtos do Lançamento Atual!" & vbNewLine &
                           "Processo não pode Continuar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Nome = ""
            End If

            ' With lot control on, every item except those of species NFSE must have CD_LOTE. One
            ' null lot among the items is enough to stop.
            If X_Usa_Controle_Lote = True Then
                If Not txt_Especie.Text.Equals("NFSE") Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Lote dos Itens."
                    Application.DoEvents()

                    If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", $"CD_ENTRADA = {lbl_Cod.Text} AND CD_LOTE IS NULL") > 0 Then
                        MsgBox($"Existem Produtos sem Código de Lotes Informados!{vbNewLine}Processo não pode Continuar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If

            ' When a purchase order is linked and Verifica_Qtde_OC returns False, the
            ' credit-authorization form is shown with frm_Chamou tagged _Quantidade_OC. The method
            ' goes on only if that flow leaves X_Autorizou_Credito set to True.
            If IsNumeric(txt_Ordem_Compra.Text) = True Then
                If Verifica_Qtde_OC() = False Then
                    frm_Chamou = Me.Name & "_Quantidade_OC"

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then Exit Sub
                End If
            End If

            If Not ValidaProdutoArmamentoNumeroSerie(txt_Codigo.Text) Then Exit Sub

            ' The Siproquim storage step runs only when the company type is 3 and the entry has at
            ' least one item in the repository.
            If Nr_Tipo_Empresa = 3 Then
                If lbl_Cod.Text <> "" Then
                    If _notaCompraRepositorio.QuantidadeItens(lbl_Cod.Text) > 0 Then
                        ArmazenagemSiproquim()
                    End If
                End If
            End If

            ' This per-item lot check runs whatever X_Usa_Controle_Lote and the species hold. For
            ' each item it loads the item's material and stops when that material has
            ' X_CONTROLE_ESTOQUE_LOTE set but the item's lot is empty. Both recordsets are closed
            ' before the early exit.
            Dim X_Consulta As String = ""
            Dim X_RecordSet1 As New ADODB.Recordset
            With X_RecordSet1
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                X_Consulta = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, X_RecordSet1, X_Consulta)
                X_Consulta = String.Empty

                Dim X_CD_Lote As String = ""

                If .RecordCount > 0 Then
                    Do Until .EOF
                        If .Fields("CD_LOTE").Value IsNot DBNull.Value Then
                            X_CD_Lote = .Fields("CD_LOTE").Value
                        Else
                            X_CD_Lote = ""
                        End If

                        Dim X_RecordSet_Material As New ADODB.Recordset
                        ' vNumero_Serie carries the item's CD_MATERIAL into the material query.
                        Dim vNumero_Serie = .Fields("CD_MATERIAL").Value
                        With X_RecordSet_Material
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            X_Consulta = String.Format("SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", vNumero_Serie)
                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, X_RecordSet_Material, X_Consulta)

                            If .Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True And X_CD_Lote = "" Then
                                MessageBox.Show("O item " & .Fields("CD_MATERIAL").Value & " - '" & .Fields("DS_MATERIAL").Value & "'" & vbNewLine & "está configurado para controle de lote, porém está sem Lote informado.", "Atenção", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                .Close()
                                X_RecordSet1.Close()
                                Exit Sub
                            End If
                            .Close()
                        End With

                        X_RecordSet1.MoveNext()
                    Loop
                End If
                .Close()
            End With

            ' This is the last prompt. Gravar(0) and everything after it runs only on Yes.
            If MsgBox("Confirma Finalizar Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            Call Gravar(0)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' The cash check applies only when the current user has a checking account
            ' (CodigoContaCorrente > 0) and ObterHistoricoCaixa returns Nothing. Yes registers a
            ' cash history through CadastrarHistoricoCaixa, and No ends the method before the
            ' status change. Integer.Parse throws if Codigo_Usuario is not numeric, and that error
            ' lands in the Catch.
            Dim vHistoricoCaixa = _financeiroRepositorio.ObterHistoricoCaixa(New Usuarios.Usuario With {.Codigo = CInt(Codigo_Usuario)}, 0)
            Dim vExisteContaCorrente = _repositorioUsuario.ObterUsuario(Integer.Parse(Codigo_Usuario)).CodigoContaCorrente > 0
            If vExisteContaCorrente Then
                If vHistoricoCaixa Is Nothing Then
                    If MsgBox(RetornarTextoAberturaCaixa, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        CadastrarHistoricoCaixa()
                    Else
                        If vHistoricoCaixa Is Nothing Then Exit Sub
                    End If
                End If
            End If

            ' From here on, an early exit leaves the entry at CD_STATUS = 2, but for the stop on
            ' missing installments below. The checks above are the only gate against a partial
            ' finalization.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = 2 WHERE CD_ENTRADA = " & lbl_Cod.Text)

            ' The NFe key is updated right after the entry is marked as status 2.
            Atualiza_ChaveNFe_Entrada(lbl_Cod.Text)

            ' When the data origin is 46, installments, cash, payables and retained payables are
            ' all skipped.
            If Cd_Origem_Dados <> 46 Then

                Dim vParcelas As New List(Of NotaCompraParcela)

                ' The installment list comes from the service and is handed to
                ' Documento_Gera_Parcelas. That call runs only if the entry has no stored
                ' installments, so installments that already exist are kept.
                vParcelas = _buscarComprasServico.BuscarParcelasNotaEntrada(CInt(lbl_Cod.Text))

                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                    If Not Documento_Gera_Parcelas(vParcelas) Then
                        Call Loading_Fim(False)
                        vParcelas = Nothing : Exit Sub
                    End If
                End If
                vParcelas = Nothing

                ' Payment type 0 goes to cash through Gera_Caixa. Any other type creates payables,
                ' and only when installments exist at this point. A False return from either call
                ' closes the loading indicator and ends the method.
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & ToInteger(txt_FrPagto.Text, 0), "", "") = 0 Then
                    If Not Gera_Caixa(lbl_Cod.Text, txt_FrPagto.Text) Then
                        Call Loading_Fim(False) : Exit Sub
                    End If
                Else
                    If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & lbl_Cod.Text) > 0 Then
                        If Not Gera_Contas_APagar(lbl_Cod.Text, txt_FrPagto.Text, txt_Carteira.Text, txt_Fornecedor.Text, False) Then
                            Call Loading_Fim(False) : Exit Sub
                        End If
                    End If
                End If
                ' Retained payables are generated on every path that reaches this line, whatever
                ' the payment type.
                Call Gera_Contas_APagar_Retidos()

                ' Unlike the warning before the status update, type 1 with no installments now
                ' stops the process, and the entry gets back the status it had before.
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & ToInteger(txt_FrPagto.Text, 0), "", "") = 1 Then
                    If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                        Executar_Consulta("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = ? WHERE CD_ENTRADA = ?", CInt(ed_Status.Text), CLng(lbl_Cod.Text))
                        MsgBox("Parcelas Financeiras não foram Geradas!" & vbNewLine &
                               "Verifique o detalhamento de Parcelas. Processo não Pode Continuar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Call Loading_Fim(False) : Exit Sub
                    End If
                End If
            End If

            ' Values are compared as numbers, so each field must hold numeric text here or the
            ' conversion error goes to the Catch. The apportionment procedure runs when any of
            ' discount, other costs, NF freight, transport-note freight or insurance is positive
            ' and Totais_Rateios returns False.
            If txt_VlDesconto.Text > 0 Or txt_VlOutras.Text > 0 Or txt_VlFrete_NF.Text > 0 Or txt_VlFrete_Conhecimento.Text > 0 Or txt_VlSeguro.Text > 0 Then
                If Not Totais_Rateios() Then

                    frm_Principal.st_Status.Text = "Aguarde... Rateando Custo Compras."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute($"SP_RATEIO_CUSTO_COMPRAS_NOTAFISCAL_ENTRADA {lbl_Cod.Text}, -1")
                End If
            End If

            ' The tax rules are checked after the apportionment and before the rounding
            ' procedures.
            Call Verifica_Regra_Impostos(Me, lbl_Cod.Text, 0)

            ' Each rounding procedure runs only when its own value is positive. Freight is rounded
            ' when either freight field is positive.
            If txt_VlDesconto.Text > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Descontos."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_DESCONTO " & lbl_Cod.Text)
            End If

            If txt_VlOutras.Text > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Outras."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_OUTRAS " & lbl_Cod.Text)
            End If

            If txt_VlFrete_NF.Text > 0 Or txt_VlFrete_Conhecimento.Text > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Frete."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_FRETE " & lbl_Cod.Text)
            End If

            If txt_VlSeguro.Text > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Seguro."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_SEGURO " & lbl_Cod.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Última Compra Fornecedor."
            Application.DoEvents()

            ' CDbl turns the total into a Double, and Replace converts it to text in the current
            ' culture and swaps the comma for a dot. With a comma culture, 1234.56 becomes
            ' "1234,56" and then "1234.56". The entry date is written as a yyMMdd string.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET VL_ULTIMA_COMPRA = " & Replace(CDbl(Me.ed_VlTotalNF.Text), ",", ".") & ", DT_ULTIMA_COMPRA = '" & Format(CDate(txt_DtEntrada.Text), "yyMMdd") & "'" & " WHERE CD_ENTIDADE = " & ToInteger(txt_Fornecedor.Text, 0))

            AtualizarStatusOrdensCompraFaturamentoNota()

            ' The automatic cost split is asked for with origin code 2 and the entry code, after
            ' the purchase orders are updated.
            Gera_Desdobramento_Custos_Automatico(2, lbl_Cod.Text, 0, 0, 0)

            ' geraContaRecebimento is True for any payment type other than 0. It is passed to the
            ' accounting posting along with the entry code and the user code.
            Dim geraContaRecebimento As Boolean = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & ToInteger(txt_FrPagto.Text, 0), "", "") <> 0
            Call New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.Entrada, ToInteger(lbl_Cod.Text, 0), geraContaRecebimento, Variaveis.Codigo_Usuario).ProcessarLancamento()

            GNRE_Complementar()

            Dim X_RecordSet_Itens As New ADODB.Recordset
            X_Consulta = String.Empty

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens NF - Custo Final."
            Application.DoEvents()
            ' For each item, Atualiza_Custo_Final runs only when the item has a
            ' DS_REGRA_CUSTO_FINAL rule, and it is given the converted unit value.
            With X_RecordSet_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                X_Consulta = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL, X_ATUALIZA_VALOR_REPOSICAO, X_ATUALIZA_DT_ULTIMA_COMPRA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, X_RecordSet_Itens, X_Consulta)
                X_Consulta = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF
                        If Not IsDBNull(X_RecordSet_Itens.Fields("DS_REGRA_CUSTO_FINAL").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
                            Application.DoEvents()

                            Atualiza_Custo_Final(X_RecordSet_Itens.Fields("DS_REGRA_CUSTO_FINAL").Value, lbl_Cod.Text, X_RecordSet_Itens.Fields("CD_MATERIAL").Value, X_RecordSet_Itens.Fields("CD_ID").Value, X_RecordSet_Itens.Fields("VL_UNITARIO_CONVERTIDO").Value, 1)
                        End If

                        ' The material's last-purchase date moves only forward. The query returns
                        ' the material code when the stored date is null or older than the entry
                        ' date, and 0 (the default) otherwise. GravarMD5 is called after each date
                        ' update.
                        If .Fields("X_ATUALIZA_DT_ULTIMA_COMPRA").Value = True Then
                            If Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_MATERIAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = {X_RecordSet_Itens.Fields("CD_MATERIAL").Value} AND (DT_ULTIMA_COMPRA IS NULL OR DT_ULTIMA_COMPRA < '{Format(CDate(txt_DtEntrada.Text), "yyMMdd")}')", 0, False) > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Última Compra."
                                Application.DoEvents()

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET DT_ULTIMA_COMPRA = '" & Format(CDate(txt_DtEntrada.Text), "yyMMdd") & "' WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)
                                Call GravarMD5($"CD_MATERIAL = {X_RecordSet_Itens.Fields("CD_MATERIAL").Value}", "TBL_MATERIAIS", "")
                            End If
                        End If

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With
            X_RecordSet_Itens = Nothing

            Dim X_RecordSet_NFe As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
            Application.DoEvents()
            With X_RecordSet_NFe
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                X_Consulta = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, X_RecordSet_NFe, X_Consulta)
                X_Consulta = String.Empty

                ' When PopularFiltrosEProcessarKardexRetroativo returns True, the per-item stock
                ' loop is skipped. Otherwise each item recalculates stock with its company, entry,
                ' item id, date and branch.
                If .RecordCount > 0 Then
                    If Not PopularFiltrosEProcessarKardexRetroativo(X_RecordSet_NFe) Then
                        Do Until .EOF
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 1," & .Fields("CD_ENTRADA").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                            ' Lot and warehouse stock are recalculated only for items whose
                            ' CD_LOTE or CD_ALMOXARIFADO holds a number.
                            If IsNumeric(.Fields("CD_LOTE").Value) Then
                                ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                            End If

                            If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                                ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                            End If

                            .MoveNext()
                        Loop
                    End If
                End If
                .Close()
            End With
            X_RecordSet_NFe = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            Application.DoEvents()
            ' Whether the technical sheet is updated depends on a flag in the company and branch
            ' row chosen by Codigo_Empresa and the branch field.
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_NFENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & ToInteger(txt_Filial.Text, 0), "", "") = True Then
                Atualiza_Ficha_Tecnica(1, lbl_Cod.Text, "", "")
            End If

            ' Replacement values, markup values and the automatic complementary entry are updated
            ' after stock, before the advance write-off.
            Atualiza_Valor_Reposicao()
            Atualiza_Valores_Markup()
            Gera_Complementar_Entrada_Automatico(Me, lbl_Cod.Text)

            Documento_Baixa_Adiantamento()

            ' When X_WebService is on, Get_Exportacao_Arquivos is called for the tax web service
            ' integration form before the entry is sent with LctoFisEnt_Compras.
            If X_WebService = True Then
                Dim X_Mivorio_Tributario As New Mivorio_Tributario

                Dim X_Conexao As New jalneMex.Conexao

                X_Conexao.CnBanco_Principal = ConexaoBd.CnBanco
                X_Conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                X_Conexao.X_Database_Log_Principal = X_Database_Log

                Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                X_Mivorio_Tributario.LctoFisEnt_Compras(lbl_Cod.Text, True, True)
            End If

            ' Localizar reloads the entry through Codigo_Pesquisado, so ed_Status now shows the
            ' stored status and no longer the value read before finalization. The XML check below
            ' depends on that reload.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            ' The XML is stored only for a status-2 entry with a non-blank NFe key. X_Armazena_XML
            ' is compared as the text "True": any other value sends the file by FTP, and "True"
            ' uses Armazena_XML_WCF.
            If ed_Status.Text = 2 And Trim(txt_NFE.Text) <> "" Then
                frm_Chamou = Me.Name
                If X_Armazena_XML <> "True" Then
                    Call Arquivo_XML_FTP(False)
                Else
                    Armazena_XML_WCF(5, txt_NFE.Text, txt_Fornecedor.Text, lbl_Cod.Text, Nothing)
                End If
            End If

            Gerar_Baixa_Devolucao()

            ' For company type 3, the transporter is validated only when the transporter field is
            ' not empty.
            If Nr_Tipo_Empresa = 3 Then
                If txt_Transportador.Text <> "" Then
                    Funcoes.ValidarTransportador(lbl_Cod.Text, txt_Fornecedor.Text, Me.Name, Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota.Entrada)
                End If
            End If

            Loading_Fim(False)

            ' The report prints after the loading indicator is closed, and only when the
            ' print-on-finalize setting is on.
            If X_Imprimir_Lcto_Finalizar = True Then Relatorio()
        Catch ex As Exception
            ' Any exception is reported with the method name. Database steps that ran before the
            ' error are not undone here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
