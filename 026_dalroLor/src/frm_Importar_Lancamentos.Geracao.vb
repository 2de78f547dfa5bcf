' Builds a new sales invoice, entry invoice or order from the current user's staged rows in
' TMP_IMPORTAR_LANCAMENTOS. Each generator goes through the same order: Validar_Geracao marks
' missing fields and asks for confirmation, Transacao_Iniciar opens the transaction, the header is
' inserted from a column dictionary through GerarScriptSqlInsercao and its new key read back with
' Busca_Identity, then Itens_Importacao is walked with items numbered from 1, each staged row
' copied by CD_ID through INSERT … SELECT with the CME chosen by Cme_Item. Totals are then
' computed and Transacao_Finalizar commits. Any exception cancels the transaction and goes to
' Trata_Erros. On success Codigo_Pesquisado receives the new key and the form closes.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the fields a generation needs (seller and freight only for sales documents) and, when any is still invalid, tells the user and
    ''' returns False; then asks for confirmation.
    ''' </summary>
    Private Function Validar_Geracao(ByVal Exige_Vendedor As Boolean, ByVal Mensagem As String) As Boolean
        ' Each check only marks its field and does not return, so every missing field is flagged
        ' in one pass before the summary check below.
        If Not IsNumeric(txt_Cliente.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        ' Exige_Vendedor decides on both the seller and the freight: Gera_Nota_Venda and
        ' Gera_Pedidos pass True, Gera_Nota_Entrada passes False.
        If Exige_Vendedor AndAlso Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If Exige_Vendedor AndAlso Not IsNumeric(txt_Frete.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        ' The screen's stock nature is required only when X_Natureza_Produto is unchecked, i.e.
        ' when Cme_Item will not take the items' own CME for product rows.
        If Not X_Natureza_Produto.Checked AndAlso Not IsNumeric(txt_CME.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        ' AndAlso runs the Busca_Count query only when the service checkbox is unchecked and the
        ' field has no numeric code; the field is then required only if some staged row of this
        ' user has X_SERVICO = 1.
        If Not X_Natureza_Servico.Checked AndAlso Not IsNumeric(txt_CME_Servico.Text) AndAlso Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario & " AND X_SERVICO = 1") > 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "Código da Natureza de Estoque do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' When Verifica_ErrorProvider reports True, the user is warned, Seta_Foco_Erro is called,
        ' and False is returned before any confirmation is asked.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        ' An empty grid returns False with no message and no question, so the caller simply does
        ' nothing.
        If dgv_Detalhamento.RowCount = 0 Then Return False

        ' DefaultButton2 makes No the default, so pressing Enter declines the import.
        Return MsgBox(Mensagem, MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    ''' <summary> The staged rows of the user, in item order. </summary>
    Private Function Itens_Importacao() As Recordset
        Dim Itens As New Recordset
        ' The recordset is opened on CnBanco with a client-side cursor; rows are filtered by
        ' Codigo_Usuario, so users staging at the same time do not see each other's rows.
        Itens.ActiveConnection = CnBanco
        Itens.CursorLocation = CursorLocationEnum.adUseClient
        ' ORDER BY CD_ITEM fixes the order in which the generators renumber the items.
        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Itens, "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ITEM")
        Return Itens
    End Function

    ''' <summary> The CME of an item: its own when the screen uses the items' natures (products or services), else the screen's. </summary>
    Private Function Cme_Item(ByVal Itens As Recordset) As String
        ' A DBNull X_SERVICO counts as a product row.
        Dim Servico As Boolean = CBool(If(IsDBNull(Itens.Fields("X_SERVICO").Value), False, Itens.Fields("X_SERVICO").Value))
        ' The row's own CD_CME is used only when the checkbox for its kind is checked and the
        ' value is numeric; otherwise the screen's field for that kind is used.
        If If(Servico, X_Natureza_Servico.Checked, X_Natureza_Produto.Checked) AndAlso IsNumeric(Itens.Fields("CD_CME").Value) Then Return CStr(Itens.Fields("CD_CME").Value)
        Dim Cme_Tela As String = If(Servico, txt_CME_Servico.Text, txt_CME.Text)
        ' The string "NULL" goes straight into the INSERT text, so the item's CD_CME column is
        ' written as NULL. Example: a service row with X_Natureza_Servico checked but CD_CME null
        ' falls back to txt_CME_Servico, and if that is blank the result is "NULL".
        Return If(IsNumeric(Cme_Tela), Cme_Tela, "NULL")
    End Function

    ''' <summary>
    ''' Sales invoice (TBL_NOTAS_FATURAMENTO) from the staged budget/order rows: the header takes the
    ''' screen's client, wallet, payment, freight, seller and carrier, each staged row becomes an item
    ''' with its taxes calculated, and the order's serial numbers follow their items.
    ''' </summary>
    Private Sub Gera_Nota_Venda()
        Try
            ' Validation and confirmation come before Transacao_Iniciar, so a refusal or declined
            ' question writes nothing and opens no transaction.
            If Not Validar_Geracao(True, "Confirma Importação dos Dados Listados Abaixo?") Then Exit Sub
            If Not Transacao_Iniciar(Me) Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Gerando Nota Fiscal de Venda."
            Application.DoEvents()

            ' Blank optional codes are passed as the string "NULL" and dates as SQL expression
            ' text such as GETDATE(); how both are rendered is left to GerarScriptSqlInsercao.
            Dim Campos As New Dictionary(Of String, Object) From {
                {"CD_USUARIO", Codigo_Usuario}, {"CD_USUARIOAT", Codigo_Usuario},
                {"CD_EMPRESA", Codigo_Empresa}, {"CD_FILIAL", Codigo_Filial},
                {"CD_CLIENTE", CLng(txt_Cliente.Text)}, {"CD_STATUS", 1},
                {"CD_CARTEIRA", CLng(txt_Carteira.Text)}, {"CD_FORMA_PAGAMENTO", CLng(txt_FrPagto.Text)},
                {"CD_FRETE", CLng(txt_Frete.Text)}, {"CD_VENDEDOR", CLng(txt_Vendedor.Text)},
                {"CD_TRANSPORTADOR", If(IsNumeric(txt_Transportador.Text), CLng(txt_Transportador.Text).ToString, "NULL")},
                {"CD_TRANSPORTADOR_REDESPACHO", If(IsNumeric(txt_Transportador_Redespacho.Text), CLng(txt_Transportador_Redespacho.Text).ToString, "NULL")},
                {"CD_VENDEDOR_INDICADOR", If(IsNumeric(txt_Vendedor_Indicador_Venda.Text), CLng(txt_Vendedor_Indicador_Venda.Text).ToString, "NULL")},
                {"CD_OBRA", If(IsNumeric(txt_Obra.Text), CLng(txt_Obra.Text).ToString, "NULL")},
                {"DT_EMISSAO", "CONVERT(DATE, GETDATE())"}, {"DT_COMPETENCIA", "CONVERT(DATE, GETDATE())"},
                {"DT_CADASTRO", "GETDATE()"}, {"DT_ATUALIZACAO", "GETDATE()"},
                {"DS_OBS", FormatarTexto(txt_OBS.Text)}}
            ' The origin code from lbl_Codigo goes to CD_ORCAMENTO or CD_PEDIDO according to
            ' cmb_Tipo; any other type text records neither.
            If IsNumeric(lbl_Codigo.Text) Then
                If cmb_Tipo.Text = "ORÇAMENTOS" Then Campos.Add("CD_ORCAMENTO", CLng(lbl_Codigo.Text))
                If cmb_Tipo.Text = "PEDIDOS" Then Campos.Add("CD_PEDIDO", CLng(lbl_Codigo.Text))
            End If

            CnBanco.Execute(GerarScriptSqlInsercao("DBO.TBL_NOTAS_FATURAMENTO", Campos))
            ' The key read here is used for the MD5 record, every item row, the tax calls and the
            ' totals procedure, so it must be read right after the header insert.
            Dim Num_Fatura As String = Busca_Identity("TBL_NOTAS_FATURAMENTO")
            GravarMD5($"CD_LANCAMENTO = {Num_Fatura}", "TBL_NOTAS_FATURAMENTO", "")

            Dim Itens As Recordset = Itens_Importacao()
            Dim Item As Integer = 0
            ' Item numbers restart at 1 whatever the staged CD_ITEM values are: staged 2, 5, 9
            ' become items 1, 2, 3. Product and service rows share this counter.
            Do While Not Itens.EOF
                Item += 1
                Dim Cme As String = Cme_Item(Itens)
                ' Service rows go to the services table with the screen's seller, VL_TOTAL as the
                ' ISS base, and no MD5 record, serial numbers or tax call.
                If CBool(If(IsDBNull(Itens.Fields("X_SERVICO").Value), False, Itens.Fields("X_SERVICO").Value)) Then
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO, CD_ITEM, CD_VENDEDOR, CD_SERVICO, CD_USUARIO, CD_USUARIOAT, CD_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_BASE_ISS, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, DS_SERVICO, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, PR_COMISSAO) " &
                                    $"SELECT {Num_Fatura}, {Item}, {CLng(txt_Vendedor.Text)}, CD_MATERIAL, {Codigo_Usuario}, {Codigo_Usuario}, {Cme}, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, VL_TOTAL, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, DS_MATERIAL, DS_UNIDADE, DS_OBS, GETDATE(), PR_COMISSAO " &
                                    $"FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_ID = {Itens.Fields("CD_ID").Value}")
                Else
                    ' Product rows keep the staged seller, falling back to the screen's through
                    ' ISNULL, and are written with the delivered quantity equal to the quantity.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO, CD_ITEM, CD_VENDEDOR, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, CD_CME, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, NR_QUANTIDADE_ENTREGUE, AL_ICMS, AL_IPI, PR_REDUCAO, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO) " &
                                    $"SELECT {Num_Fatura}, {Item}, ISNULL(CD_VENDEDOR, {CLng(txt_Vendedor.Text)}), CD_MATERIAL, {Codigo_Usuario}, {Codigo_Usuario}, {Cme}, CD_TABELA_PRECO, PR_COMISSAO, CD_LOTE, CD_ALMOXARIFADO, NR_QUANTIDADE, NR_QUANTIDADE, AL_ICMS, AL_IPI, PR_REDUCAO, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, DS_OBS, GETDATE() " &
                                    $"FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_ID = {Itens.Fields("CD_ID").Value}")
                    GravarMD5($"CD_LANCAMENTO = {Num_Fatura} AND CD_ITEM = {Item}", "TBL_NOTAS_FATURAMENTO_ITENS", "")

                    ' Serial numbers are carried over only when importing orders and the staged
                    ' row has a numeric origin in CD_LANCAMENTO.
                    If cmb_Tipo.Text = "PEDIDOS" AndAlso IsNumeric(Itens.Fields("CD_LANCAMENTO").Value) Then
                        InserirPedidosItensNumeroSerie(CInt(Num_Fatura), Item, CInt(Itens.Fields("CD_LANCAMENTO").Value), CInt(Itens.Fields("CD_MATERIAL").Value))
                    End If

                    ' Taxes are calculated only after the item row exists, then the tax
                    ' classification is updated with the same CME chosen for the item.
                    Regra_Calculo_Impostos(Me, Num_Fatura, Item, 1)
                    AtualizarDadosClassificacaoTributariaNotasFaturamentoItem(Num_Fatura, Item, Cme)
                End If
                Itens.MoveNext()
            Loop
            Itens.Close()

            ' The totals procedure runs after every item has been inserted and taxed, still inside
            ' the transaction.
            CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & Num_Fatura)
            ' The commit comes before the success message and the Close, so the message appears
            ' only after finalizing.
            Call Transacao_Finalizar(Me)

            MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Codigo_Pesquisado = Num_Fatura
            Close()
        Catch ex As Exception
            ' The cancel has its own empty Try, so a failure while cancelling cannot hide the
            ' original exception reported next.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Entry invoice (TBL_COMPRAS_NOTAFISCAL_ENTRADA) from the staged purchase-order rows: the
    ''' supplier is the screen's client, each staged row becomes an item whose taxes the entry's
    ''' procedure calculates, and the purchase orders are consumed in the new entry.
    ''' </summary>
    Private Sub Gera_Nota_Entrada()
        Try
            ' False here means seller and freight are not required; a blank freight becomes "NULL"
            ' in the header.
            If Not Validar_Geracao(False, "Confirma Importação da Ordem de Compra para a Nota Fiscal de Entrada?") Then Exit Sub
            If Not Transacao_Iniciar(Me) Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Gerando Nota Fiscal de Entrada."
            Application.DoEvents()

            ' The screen's client field supplies the supplier code of the entry.
            Dim Campos As New Dictionary(Of String, Object) From {
                {"CD_FILIAL", Codigo_Filial}, {"CD_EMPRESA", Codigo_Empresa},
                {"CD_FORNECEDOR", CLng(txt_Cliente.Text)}, {"CD_STATUS", 1},
                {"CD_TRANSPORTADOR", If(IsNumeric(txt_Transportador.Text), CLng(txt_Transportador.Text).ToString, "NULL")},
                {"CD_CARTEIRA", CLng(txt_Carteira.Text)}, {"CD_FORMA_PAGAMENTO", CLng(txt_FrPagto.Text)},
                {"CD_FRETE", If(IsNumeric(txt_Frete.Text), CLng(txt_Frete.Text).ToString, "NULL")}, {"CD_USUARIO", Codigo_Usuario}, {"CD_USUARIOAT", Codigo_Usuario},
                {"DT_EMISSAO", "CONVERT(DATE, GETDATE())"}, {"DT_ENTRADA", "CONVERT(DATE, GETDATE())"},
                {"DT_CADASTRO", "GETDATE()"}, {"DT_ATUALIZACAO", "GETDATE()"},
                {"DS_OBS", FormatarTexto(txt_OBS.Text)}}

            CnBanco.Execute(GerarScriptSqlInsercao("DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA", Campos))
            Dim Cod_Entrada As String = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA")
            GravarMD5($"CD_ENTRADA = {Cod_Entrada}", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "")

            ' Ordens collects each numeric CD_LANCAMENTO once, in order of first appearance:
            ' staged origins 40, 40, 41 give [40, 41].
            Dim Ordens As New List(Of Integer)
            Dim Itens As Recordset = Itens_Importacao()
            Dim Item As Integer = 0
            Do While Not Itens.EOF
                Item += 1
                Dim Cme As String = Cme_Item(Itens)
                CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, PR_REDUCAO, VL_DESCONTO, CD_LOTE, CD_ALMOXARIFADO, DT_CADASTRO, DT_ATUALIZACAO) " &
                                $"SELECT {Cod_Entrada}, {Item}, CD_MATERIAL, {Cme}, {Codigo_Usuario}, {Codigo_Usuario}, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, PR_REDUCAO, VL_DESCONTO, CD_LOTE, CD_ALMOXARIFADO, GETDATE(), GETDATE() " &
                                $"FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_ID = {Itens.Fields("CD_ID").Value}")
                ' The entry's tax procedure runs only for a numeric CME; an item whose CME came
                ' back as "NULL" gets no tax calculation.
                If IsNumeric(Cme) Then CnBanco.Execute($"SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA {Cod_Entrada},{Item},{Cme},{Itens.Fields("CD_MATERIAL").Value}")
                If IsNumeric(Itens.Fields("CD_LANCAMENTO").Value) AndAlso Not Ordens.Contains(CInt(Itens.Fields("CD_LANCAMENTO").Value)) Then Ordens.Add(CInt(Itens.Fields("CD_LANCAMENTO").Value))
                Itens.MoveNext()
            Loop
            Itens.Close()

            ' Totals are computed before the purchase orders are consumed, and both happen before
            ' the commit, so a failure in either cancels the whole entry.
            CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & Cod_Entrada)
            ' The partial flag is True only when cmb_Importar_Parcial shows "Sim"; consumption is
            ' skipped when no staged row had a numeric origin.
            If Ordens.Count > 0 Then _compraServico.ConsumirOrdensCompraEmNotasCompra(CInt(Cod_Entrada), Ordens, cmb_Importar_Parcial.Text = "Sim", Nothing)
            Call Transacao_Finalizar(Me)

            MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Codigo_Pesquisado = Cod_Entrada
            Close()
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order (TBL_PEDIDOS) from the staged budget rows: the header takes the screen's fields and the
    ''' budget code, each staged row becomes an item of the order.
    ''' </summary>
    Private Sub Gera_Pedidos()
        Try
            ' True requires seller and freight, which the header below converts with CLng without
            ' a NULL fallback.
            If Not Validar_Geracao(True, "Confirma Importação dos Dados para o Pedido?") Then Exit Sub
            If Not Transacao_Iniciar(Me) Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Gerando Pedido."
            Application.DoEvents()

            ' CD_ORCAMENTO comes from lbl_Codigo whatever cmb_Tipo shows, unlike Gera_Nota_Venda,
            ' which checks the type first.
            Dim Campos As New Dictionary(Of String, Object) From {
                {"CD_EMPRESA", Codigo_Empresa}, {"CD_FILIAL", Codigo_Filial}, {"CD_STATUS", 1},
                {"CD_CLIENTE", CLng(txt_Cliente.Text)}, {"CD_FORMA_PAGAMENTO", CLng(txt_FrPagto.Text)},
                {"CD_CARTEIRA", CLng(txt_Carteira.Text)}, {"CD_FRETE", CLng(txt_Frete.Text)},
                {"CD_TRANSPORTADOR", If(IsNumeric(txt_Transportador.Text), CLng(txt_Transportador.Text).ToString, "NULL")},
                {"CD_VENDEDOR", CLng(txt_Vendedor.Text)},
                {"CD_VENDEDOR_INDICADOR", If(IsNumeric(txt_Vendedor_Indicador_Venda.Text), CLng(txt_Vendedor_Indicador_Venda.Text).ToString, "NULL")},
                {"CD_USUARIO", Codigo_Usuario}, {"CD_USUARIOAT", Codigo_Usuario},
                {"DS_OBS", FormatarTexto(txt_OBS.Text)},
                {"DT_CADASTRO", "GETDATE()"}, {"DT_ATUALIZACAO", "GETDATE()"}, {"DT_EMISSAO", "CONVERT(DATE, GETDATE())"},
                {"CD_ORCAMENTO", If(IsNumeric(lbl_Codigo.Text), CLng(lbl_Codigo.Text).ToString, "NULL")},
                {"CD_OBRA", If(IsNumeric(txt_Obra.Text), CLng(txt_Obra.Text).ToString, "NULL")}}

            CnBanco.Execute(GerarScriptSqlInsercao("DBO.TBL_PEDIDOS", Campos))
            Dim Cod_Pedido As String = Busca_Identity("DBO.TBL_PEDIDOS")
            GravarMD5($"CD_PEDIDO = {Cod_Pedido}", "TBL_PEDIDOS", "")

            Dim Itens As Recordset = Itens_Importacao()
            Dim Item As Integer = 0
            Do While Not Itens.EOF
                Item += 1
                ' Order items get no per-item tax call; Cme_Item is evaluated inline and the
                ' seller falls back to the screen's through ISNULL.
                CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS (CD_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, CD_CME, NR_QUANTIDADE, AL_ICMS, PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS) " &
                                $"SELECT {Cod_Pedido}, {Item}, ISNULL(CD_VENDEDOR, {CLng(txt_Vendedor.Text)}), CD_MATERIAL, {Codigo_Usuario}, {Codigo_Usuario}, {Cme_Item(Itens)}, NR_QUANTIDADE, AL_ICMS, PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, VL_DESCONTO, PR_DESCONTO, DS_UNIDADE, PR_COMISSAO, DS_OBS " &
                                $"FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_ID = {Itens.Fields("CD_ID").Value}")
                GravarMD5($"CD_PEDIDO = {Cod_Pedido} AND CD_ITEM = {Item}", "TBL_PEDIDOS_ITENS", "")
                Itens.MoveNext()
            Loop
            Itens.Close()

            ' Header totals are computed by _reformaTributariaServico from the order key and the
            ' client text, after all items are in and before the commit.
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", Cod_Pedido, txt_Cliente.Text)
            Call Transacao_Finalizar(Me)

            MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Codigo_Pesquisado = Cod_Pedido
            Close()
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
