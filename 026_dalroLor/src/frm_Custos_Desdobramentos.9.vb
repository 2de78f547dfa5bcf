' Loads the header of the source record shown on this form. The shared Nr_Regime_Apuracao_Custo
' (1, 2 or 3) picks a query set, and the form's Tag picks one SQL string within that set. The
' queries alias their columns to common names, so one block per set can copy the first row into
' the launch, entity, date, user and total boxes. Keys come from shared variables and from ed_Item
' boxes on other open forms, and those must be filled first. The total is then adjusted by tag,
' caller form and deduction flags, and Formata_Campos runs last.
Imports System.Net.Mail
Imports System.Net.Mime
Imports dalroLor.global_Principal
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoApiPE.Models
Imports calviFen.DeclaracaoImportacao
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json
Imports MivorioEmpresarial_Homologacao.LibEntidade
Imports System.Management
Imports AutoMapper.Configuration
Imports System.Net.Http
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports nMivorio.ServicosBancarios

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and reads everything from shared state: Nr_Regime_Apuracao_Custo,
    ''' Me.Tag, Codigo_Pesquisado, codigoEntrada, Cod_Lancamento_Vinculado, frm_Chamou_Custo,
    ''' frm_Chamou, totalCalculado and the deduction flags. A regime outside 1, 2 and 3 matches no
    ''' Case, so no query runs and only Formata_Campos is called.
    ''' </summary>
    Private Sub Pesquisa()

        ' Declared outside the Try so the Catch can reach it. Each regime branch closes it and
        ' sets it to Nothing after reading, and the Catch passes it to Fechar_Recordset if
        ' anything throws first.
        Dim Rst As New ADODB.Recordset

        Try

            ' Stays empty when no Case below matches the Tag, or when the nested tests for tags 1
            ' and 23 all fail. In that case the empty text is what reaches Abrir_RecordSet, unless
            ' the Tag is 999.
            Dim StSql As String = ""

            ' Regime 1 handles tags 1 to 8, 13, 16 to 25 and 99. Regime 2 handles only 5, 6, 10,
            ' 11, 16, 17, 99 and 999. Regime 3 adds 10, 11, 14 and 15 to regime 1's list and pulls
            ' extra discount and adjustment columns for several tags.
            Select Case Nr_Regime_Apuracao_Custo
                ' Regime 1. After the common copy, only tags 13 and 20 rebuild the total from item
                ' columns, and tag 22 fills the vehicle and site variables. When the settlement
                ' form is the caller, summed interest is added for tags 1 to 4.
                Case 1
                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' The client-side cursor is set before the recordset opens. With it, ADO
                        ' fetches the rows and reports a real RecordCount, which the RecordCount >
                        ' 0 test below depends on; a server-side forward-only cursor can report
                        ' -1.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        '' buscar pelo cabecalho o desdobramento dos itens.

                        Select Case Me.Tag

                            ' Tag 1 prefers the entry note in codigoEntrada when it is above zero.
                            ' Otherwise, if Cod_Lancamento_Vinculado is numeric, it reads the
                            ' linked payable installment. With neither, StSql stays empty. Regime
                            ' 3 checks the two sources in the opposite order.
                            Case "1"
                                If codigoEntrada > 0 Then

                                    ' CD_ENTRADA is aliased to CD_LANCAMENTO, so the copy block
                                    ' below can read the key under the same name it uses for every
                                    ' other tag.
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                            " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                            "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                            "        DT_EMISSAO, " & _
                                            "        DS_LOGIN, " & _
                                            "        VL_TOTAL " & _
                                            "   FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA " & _
                                            "  WHERE CD_ENTRADA = " & codigoEntrada
                                ElseIf IsNumeric(Cod_Lancamento_Vinculado) Then
                                    ' Filters by Cod_Lancamento_Vinculado instead of
                                    ' Codigo_Pesquisado, and VL_PARCELA is renamed so the
                                    ' installment value becomes the displayed total.
                                    StSql = " SELECT CD_LANCAMENTO, " & _
                                            " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                            "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                            "        DT_EMISSAO, " & _
                                            "        DS_LOGIN, " & _
                                            "        VL_PARCELA AS VL_TOTAL " & _
                                            "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                                            "  WHERE CD_LANCAMENTO = " & Cod_Lancamento_Vinculado
                                End If



                            ' Billing note header read by CD_LANCAMENTO, taking VL_TOTAL
                            ' unchanged. In this regime no discount column is selected, unlike the
                            ' tag 2 query in regime 3.
                            Case "2"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            ' Payable title. VL_TITULO is renamed VL_TOTAL and the supplier
                            ' columns are renamed to the entity names, so the common copy code can
                            ' read them.
                            Case "3"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TITULO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            ' Receivable title, with the same shape as tag 3 but with the client
                            ' columns renamed to the entity names.
                            Case "4"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TITULO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            ' Bank entry. Entries and exits are added, so a row with 0 in and 150
                            ' out yields a total of 150. The entry date is exposed as DT_EMISSAO.
                            Case "5"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        (VL_ENTRADA + VL_SAIDA) AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            ' Transfer, keyed by CD_TRANSFERENCIA. The key, date and value are
                            ' renamed to the common CD_LANCAMENTO, DT_EMISSAO and VL_TOTAL.
                            Case "6"
                                StSql = " SELECT CD_TRANSFERENCIA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_TRANSFERENCIA AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TRANSFERENCIA AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & _
                                        "  WHERE CD_TRANSFERENCIA = " & Codigo_Pesquisado

                            ' Issued note header keyed by CD_NOTA. Only the header total is read
                            ' here, while regime 3 also pulls the combined discount for its tag 7
                            ' rule.
                            Case "7"
                                StSql = " SELECT CD_NOTA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                        "  WHERE CD_NOTA = " & Codigo_Pesquisado

                            ' Service order header keyed by CD_ORDEM, with the client columns
                            ' renamed and the total used as it is.
                            Case "8"
                                StSql = " SELECT CD_ORDEM AS CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_ORDEM_SERVICO " & _
                                        "  WHERE CD_ORDEM = " & Codigo_Pesquisado

                            ' Purchase note item. Besides the item total it pulls both discounts,
                            ' freight and other charges, which the tag 13 branch after the copy
                            ' combines into the displayed total. The item number comes from
                            ' frm_NotaFiscal_Entrada_Itens.ed_Item, and Val gives 0 for blank or
                            ' non-numeric text, which makes the filter CD_ITEM = 0.
                            Case "13"
                                StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL, " & _
                                        "        VL_DESCONTO_ITEM, " & _
                                        "        VL_DESCONTO, " & _
                                        "        VL_FRETENF, " & _
                                        "        VL_OUTROS " & _
                                        "   FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                                        "  WHERE CD_ENTRADA = " & Codigo_Pesquisado & _
                                        "     AND CD_ITEM = " & Val(frm_NotaFiscal_Entrada_Itens.ed_Item.Text)

                            ' Requisition, keyed by CD_REQUISICAO. The same query is used in all
                            ' three regimes.
                            Case "16"
                                StSql = " SELECT CD_REQUISICAO AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_REQUISICAO " & _
                                        "  WHERE CD_REQUISICAO = " & Codigo_Pesquisado

                            Case "17"
                                ' EhDesdobramentoCapaOrdemProducao chooses between the whole
                                ' production entry and a single consumed item.
                                If EhDesdobramentoCapaOrdemProducao() Then
                                    ' Whole entry. The subquery sums
                                    ' VL_CUSTO_TOTAL_QUANTIDADE_APONTADA over every consumption
                                    ' row of the entry, so items of 40 and 60 give 100, and ISNULL
                                    ' turns an entry with no rows into 0. The outer query has no
                                    ' item filter, so it may return one row per item, each
                                    ' carrying the same sum, and only the first row is read.
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                    " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                    "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                    "        DT_ENTRADA AS DT_EMISSAO, " & _
                                    "        DS_LOGIN, " & _
                                    "       (SELECT ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA), 0) FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & Codigo_Pesquisado & ") AS VL_TOTAL " & _
                                    "   FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " & _
                                    "  WHERE CD_ENTRADA = " & Codigo_Pesquisado
                                Else
                                    ' Single item. That item's own
                                    ' VL_CUSTO_TOTAL_QUANTIDADE_APONTADA is the total, and the
                                    ' item number is read from frm_Ordem_Producao_Consumo.ed_Item,
                                    ' where Val turns blank text into 0.
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                    " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                    "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                    "        DT_ENTRADA AS DT_EMISSAO, " & _
                                    "        DS_LOGIN, " & _
                                    "        VL_CUSTO_TOTAL_QUANTIDADE_APONTADA AS VL_TOTAL " & _
                                    "   FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " & _
                                    "  WHERE CD_ENTRADA = " & Codigo_Pesquisado & _
                                    "     AND CD_ITEM = " & Val(frm_Ordem_Producao_Consumo.ed_Item.Text)
                                End If


                            ' Service order item, keyed by the order number and by the item typed
                            ' in frm_Ordem_Servico_Produtos.ed_Item.
                            Case "18"
                                StSql = " SELECT CD_ORDEM AS CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "  WHERE CD_ORDEM = " & Codigo_Pesquisado & _
                                        "    AND CD_ITEM = " & Val(frm_Ordem_Servico_Produtos.ed_Item.Text)

                            ' Purchase order header, keyed by CD_ORDEM_COMPRA, which is aliased to
                            ' CD_LANCAMENTO.
                            Case "19"
                                StSql = " SELECT CD_ORDEM_COMPRA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_COMPRAS_ORDEM_COMPRA " & _
                                        "  WHERE CD_ORDEM_COMPRA = " & Codigo_Pesquisado
                                ' Codigo_Pesquisado is cleared only after its value has already
                                ' been concatenated into StSql, so this query still uses it. Any
                                ' later code that reads the shared variable sees 0.
                                Codigo_Pesquisado = 0

                            Case "20"

                                ' Purchase order item. The discount, item discount and VL_OUTRAS
                                ' columns feed the tag 20 total rule after the copy, and the item
                                ' number comes from frm_Compras_Ordem_Compra_Itens.ed_Item.
                                StSql = " SELECT CD_ORDEM_COMPRA AS CD_LANCAMENTO, " &
                                        " 	     CD_ENTIDADE, " &
                                        "        DS_ENTIDADE, " &
                                        "        DT_EMISSAO, " &
                                        "        DS_LOGIN, " &
                                        "        VL_TOTAL, " &
                                        "        VL_DESCONTO, " &
                                        "        VL_DESCONTO_ITEM, " &
                                        "        VL_OUTRAS " &
                                        "   FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS  " &
                                        "  WHERE CD_ORDEM_COMPRA = " & Codigo_Pesquisado &
                                        "     AND CD_ITEM = " & Val(frm_Compras_Ordem_Compra_Itens.ed_Item.Text)

                            ' Projection entry. The launch date and VL_LANCAMENTO are renamed to
                            ' the common date and total columns.
                            Case "21"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_PROJECOES " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                            ' Vehicle hours cost. Besides the common columns it returns CD_OBRA
                            ' and DS_OBRA, which the tag 22 block after the copy stores in shared
                            ' variables.
                            Case "22"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        CD_OBRA, " & _
                                        "        DS_OBRA, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_VEICULOS_HORAS_TRABALHADAS_CUSTOS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                            Case 23
                                ' Tag 23 branches again on the calling form name held in
                                ' frm_Chamou_Custo. Any other caller matches neither Case and
                                ' leaves StSql empty.
                                Select Case frm_Chamou_Custo
                                    Case "frm_Notas_Faturamento_NFSe"
                                        ' NFSe caller. Reads the billing note header with header
                                        ' and item discounts summed into VL_DESCONTO, a column the
                                        ' regime 1 copy block never reads.
                                        StSql = " SELECT CD_LANCAMENTO, " & _
                                                " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                                "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                                "        DT_EMISSAO, " & _
                                                "        DS_LOGIN, " & _
                                                "        VL_TOTAL, " & _
                                                "        (VL_DESCONTO + VL_DESCONTO_ITENS) AS VL_DESCONTO " & _
                                                "   FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                                "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                                    Case "frm_Notas_Faturamento_Servicos"
                                        ' Services caller. Reads one service item with
                                        ' VL_DESCONTO_ITEM already subtracted in SQL, so a total
                                        ' of 300 and an item discount of 20 show as 280. The item
                                        ' number comes from
                                        ' frm_Notas_Faturamento_Servicos.ed_Item.
                                        StSql = " SELECT CD_LANCAMENTO, " & _
                                                " 	     CD_ENTIDADE, " & _
                                                "        DS_ENTIDADE, " & _
                                                "        DS_LOGIN, " & _
                                                "        DT_EMISSAO, " & _
                                                "        DS_LOGIN, " & _
                                                "        (VL_TOTAL - VL_DESCONTO_ITEM) AS VL_TOTAL, " & _
                                                "       VL_DESCONTO_ITEM " & _
                                                "   FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS " & _
                                                "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & _
                                                "    AND CD_ITEM = " & Val(frm_Notas_Faturamento_Servicos.ed_Item.Text)
                                End Select

                            Case "24"
                                ' Issued note items. The entity name comes from a correlated
                                ' subquery on TBL_ENTIDADES using the row's CD_ENTIDADE. Here no
                                ' item filter is applied, so the first returned item row of the
                                ' note is the one copied.
                                StSql = " SELECT CD_NOTA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        (SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = SEL_NOTAS_EMITIDAS_ITENS.CD_ENTIDADE ) AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                        "  WHERE CD_NOTA = " & Codigo_Pesquisado

                            Case "25"
                                ' Tag 25 uses the same billing note query as tag 2 in this regime.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            Case "99"
                                ' Accounting entry. The launch date and VL_LANCAMENTO are renamed
                                ' to the common columns.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_CONTABIL_LANCAMENTOS_CTB " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                        End Select
                        ' For tag 999 no recordset is opened, so the boxes keep what they held.
                        ' Every other tag runs StSql, even when no Case above filled it.
                        If Me.Tag <> 999 Then
                            ' Reflection supplies the current method name, and it goes to
                            ' Abrir_RecordSet together with the form name, the recordset to open
                            ' and the SQL text.
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            0,
                                            Rst,
                                            StSql)
                            StSql = String.Empty

                            ' No box changes when no row matches, so earlier values stay visible.
                            ' When several rows match, only the current (first) row is read.
                            If .RecordCount > 0 Then
                                ' Cd_Lancamento is shared state taken from the aliased key. For
                                ' tags 6, 7, 8, 13 and others it therefore holds the transfer,
                                ' note, order or entry number rather than a launch code.
                                Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                                ed_Lancamento.Text = .Fields("CD_LANCAMENTO").Value
                                ' IsNumeric returns False for DBNull, so a missing entity code
                                ' leaves ed_Entidade unchanged instead of failing the string
                                ' conversion. The description uses an IsDBNull test for the same
                                ' reason.
                                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then ed_Entidade.Text = .Fields("CD_ENTIDADE").Value
                                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = (.Fields("DS_ENTIDADE").Value)
                                ed_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                                ed_Usuario.Text = .Fields("DS_LOGIN").Value

                                ' The total shown depends on the tag. Purchase note items and
                                ' purchase order items are rebuilt from their columns, and every
                                ' other tag takes VL_TOTAL from the query.
                                Select Case Me.Tag

                                    Case "13" ' Notas Fiscais de Compra Itens
                                        ' Example: an item total of 1000, item discount 50, header
                                        ' discount 20, freight 30 and others 10 gives 1000 - 50 -
                                        ' 20 - 30 + 10 = 910. CDbl raises on a DBNull column, so a
                                        ' null in any of these fields ends in the Catch.
                                        ed_VlTotal.Text = CDbl(.Fields("VL_TOTAL").Value) - CDbl(.Fields("VL_DESCONTO_ITEM").Value) - CDbl(.Fields("VL_DESCONTO").Value) - CDbl(.Fields("VL_FRETENF").Value) + CDbl(.Fields("VL_OUTROS").Value)

                                    Case "20"
                                        ' Example: a purchase order item of 1000, item discount
                                        ' 50, discount 20 and other charges 10 gives 1000 - 50 -
                                        ' 20 + 10 = 940. Freight is not part of this formula.
                                        ed_VlTotal.Text = CDbl(.Fields("VL_TOTAL").Value) - CDbl(.Fields("VL_DESCONTO_ITEM").Value) - CDbl(.Fields("VL_DESCONTO").Value) + CDbl(.Fields("VL_OUTRAS").Value)

                                    Case Else
                                        ' Every other tag shows VL_TOTAL as returned. That value
                                        ' already includes any arithmetic done in SQL, such as tag
                                        ' 5's entry plus exit or the services discount for tag 23.
                                        ed_VlTotal.Text = .Fields("VL_TOTAL").Value

                                End Select

                                ' Tag 22 keeps the vehicle and site code and description in shared
                                ' variables, with the vehicle taken from the entity columns. Each
                                ' value is assigned only when present, so a null leaves the
                                ' earlier value.
                                If Me.Tag = "22" Then
                                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then Cod_Veiculo = .Fields("CD_ENTIDADE").Value
                                    If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then Desc_Veiculo = .Fields("DS_ENTIDADE").Value

                                    ' CD_OBRA and DS_OBRA are selected only by the tag 22 query.
                                    ' Reading them under any other tag would fail to find the
                                    ' field, which is why they sit inside this Tag test.
                                    If IsNumeric(.Fields("CD_OBRA").Value) Then Cod_Obra = .Fields("CD_OBRA").Value
                                    If Not IsDBNull(.Fields("DS_OBRA").Value) Then Desc_Obra = .Fields("DS_OBRA").Value
                                End If

                                ' Only when the title settlement form is the caller, interest
                                ' already paid on the launch is summed and added to the total. The
                                ' launch number is read from that form's ed_Lancamento, not from
                                ' Codigo_Pesquisado.
                                If frm_Chamou_Custo = "frm_Financeiro_Baixa_Titulos_Baixa" Then
                                    Dim x_Vlr_Juros As String = ""
                                    ' Setting the status text and then calling DoEvents lets the
                                    ' main form paint the waiting message before the sum query
                                    ' holds the UI thread.
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Juros."
                                    Application.DoEvents()
                                    Select Case Me.Tag
                                        Case "1", "3" ' Titulos a Pagar
                                            ' Sum_Campo_Tabela returns the VL_JURO sum as text.
                                            ' Anything IsNumeric rejects is replaced by 0 before
                                            ' it is added.
                                            x_Vlr_Juros = Sum_Campo_Tabela("VL_JURO", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "CD_LANCAMENTO = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text))
                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            ' The interest text is converted implicitly when it is
                                            ' added to the Double, so a total of 1000 with
                                            ' interest 25 shows 1025. Tags outside 1 to 4 skip
                                            ' this adjustment.
                                            ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros
                                        Case "2", "4" 'Titulos a Receber
                                            ' Receivable tags 2 and 4 take the same kind of sum
                                            ' from the receivable settlements table.
                                            x_Vlr_Juros = Sum_Campo_Tabela("VL_JURO", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text))
                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros
                                    End Select

                                End If

                            End If
                            .Close()

                            Rst = Nothing

                        End If


                    End With

                ' Regime 2. The copy block takes VL_TOTAL as it is, and only settlement tags 10
                ' and 11 are adjusted. Those adjustments use the values typed on the settlement
                ' form rather than sums from the tables.
                Case 2

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                        Select Case Me.Tag

                            Case "5"
                                ' Bank entry, the same query as in regimes 1 and 3, with
                                ' VL_ENTRADA + VL_SAIDA as the total.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        (VL_ENTRADA + VL_SAIDA) AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            Case "6"
                                ' Transfer, keyed by CD_TRANSFERENCIA as in the other regimes.
                                StSql = " SELECT CD_TRANSFERENCIA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        " 	     DS_ENTIDADE, " & _
                                        "        DT_TRANSFERENCIA AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TRANSFERENCIA AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & _
                                        "  WHERE CD_TRANSFERENCIA = " & Codigo_Pesquisado

                            Case "10"
                                ' Payable settlement. One settlement row is picked by launch,
                                ' installment and item, with the last two read through Val from
                                ' frm_Financeiro_Baixa_Titulos_Baixa. VL_PAGAMENTO becomes the
                                ' total.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_PAGAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & _
                                        "    AND NR_PARCELA  = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text) & _
                                        "    AND CD_ITEM = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text)
                            Case "11"
                                ' Receivable settlement, keyed the same way as tag 10 but read
                                ' from the receivable settlements view with the client columns
                                ' renamed.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_PAGAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & _
                                        "    AND NR_PARCELA  = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text) & _
                                        "    AND CD_ITEM = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text)

                            Case "16"
                                StSql = " SELECT CD_REQUISICAO AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_REQUISICAO " & _
                                        "  WHERE CD_REQUISICAO = " & Codigo_Pesquisado

                            Case "17"
                                ' The same two production consumption queries as regime 1: the
                                ' summed whole entry or the single item from
                                ' frm_Ordem_Producao_Consumo.
                                If EhDesdobramentoCapaOrdemProducao() Then
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                    " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                    "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                    "        DT_ENTRADA AS DT_EMISSAO, " & _
                                    "        DS_LOGIN, " & _
                                    "       (SELECT ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA), 0) FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & Codigo_Pesquisado & ") AS VL_TOTAL " & _
                                    "   FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " & _
                                    "  WHERE CD_ENTRADA = " & Codigo_Pesquisado
                                Else
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                    " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                    "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                    "        DT_ENTRADA AS DT_EMISSAO, " & _
                                    "        DS_LOGIN, " & _
                                    "        VL_CUSTO_TOTAL_QUANTIDADE_APONTADA AS VL_TOTAL " & _
                                    "   FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " & _
                                    "  WHERE CD_ENTRADA = " & Codigo_Pesquisado & _
                                    "     AND CD_ITEM = " & Val(frm_Ordem_Producao_Consumo.ed_Item.Text)
                                End If

                            Case "99", "999"
                                ' Tag 999 builds the same accounting query as tag 99. The Me.Tag
                                ' <> 999 test below then skips opening it, so for 999 nothing is
                                ' read.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_CONTABIL_LANCAMENTOS_CTB " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                        End Select
                        If Me.Tag <> 999 Then
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            0,
                                            Rst,
                                            StSql)
                            StSql = String.Empty

                            If .RecordCount > 0 Then
                                Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                                ed_Lancamento.Text = .Fields("CD_LANCAMENTO").Value
                                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then ed_Entidade.Text = .Fields("CD_ENTIDADE").Value
                                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = (.Fields("DS_ENTIDADE").Value)
                                ed_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                                ed_Usuario.Text = .Fields("DS_LOGIN").Value
                                ' No per-tag rule rewrites the total in this regime; only the
                                ' settlement block below changes it.
                                ed_VlTotal.Text = .Fields("VL_TOTAL").Value

                                ' Settlement caller. Tag 10 adds interest and fine and subtracts
                                ' the discount only when X_Deduzir_Desconto_Custo_CP is set. Tag
                                ' 11 adds interest and subtracts the discount only when
                                ' X_Deduzir_Desconto_Custo_CR is set. All values come from that
                                ' form's text boxes.
                                If frm_Chamou_Custo = "frm_Financeiro_Baixa_Titulos_Baixa" Then

                                    Dim x_Vlr_Juros As String = ""
                                    Dim x_Vlr_Multa As String = ""
                                    Dim x_Vlr_Desconto As String = ""

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Juros."
                                    Application.DoEvents()
                                    Select Case Me.Tag
                                        Case "10" ' Titulos a Pagar
                                            x_Vlr_Juros = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlJuros.Text
                                            x_Vlr_Multa = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlMulta.Text

                                            ' With the payable flag off, the discount is forced to
                                            ' 0, so only the charges are added to the paid amount.
                                            If X_Deduzir_Desconto_Custo_CP Then
                                                x_Vlr_Desconto = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text
                                            Else
                                                x_Vlr_Desconto = 0
                                            End If

                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            If Not IsNumeric(x_Vlr_Multa) Then x_Vlr_Multa = 0
                                            If Not IsNumeric(x_Vlr_Desconto) Then x_Vlr_Desconto = 0
                                            ' Example: payment 500, interest 10, fine 5 and
                                            ' discount 20 with the flag on gives 500 + 10 + 5 - 20
                                            ' = 495, and with the flag off 515. Non-numeric boxes
                                            ' were replaced by 0 just above.
                                            ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros + x_Vlr_Multa - x_Vlr_Desconto
                                        ' Receivable settlements take no fine into account, only
                                        ' interest and, if the receivable flag is set, the
                                        ' discount.
                                        Case "11" '  Titulos a Receber
                                            If X_Deduzir_Desconto_Custo_CR Then
                                                x_Vlr_Desconto = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text
                                            Else
                                                x_Vlr_Desconto = 0
                                            End If

                                            x_Vlr_Juros = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlJuros.Text
                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            If Not IsNumeric(x_Vlr_Desconto) Then x_Vlr_Desconto = 0
                                            ' Example: payment 800, interest 12 and discount 30
                                            ' with the flag on gives 800 + 12 - 30 = 782, and with
                                            ' the flag off 812.
                                            ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros - x_Vlr_Desconto

                                    End Select

                                End If

                            End If
                            .Close()

                            Rst = Nothing
                        End If
                    End With


                ' Regime 3 adds installment tags 14 and 15, selects extra discount and adjustment
                ' columns for several tags, and applies the most total rules after the copy.
                Case 3

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                        Select Case Me.Tag

                            Case "1"
                                ' Here the linked payable installment wins whenever
                                ' Cod_Lancamento_Vinculado is numeric. Otherwise the entry note is
                                ' read by Codigo_Pesquisado, not by codigoEntrada as in regime 1.
                                If IsNumeric(Cod_Lancamento_Vinculado) Then
                                    StSql = " SELECT CD_LANCAMENTO, " & _
                                            " 	    CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                            "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                            "        DT_EMISSAO, " & _
                                            "        DS_LOGIN, " & _
                                            "        VL_PARCELA AS VL_TOTAL " & _
                                            "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                                            "  WHERE CD_LANCAMENTO = " & Cod_Lancamento_Vinculado
                                Else
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                            " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                            "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                            "        DT_EMISSAO, " & _
                                            "        DS_LOGIN, " & _
                                            "        VL_TOTAL " & _
                                            "   FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA " & _
                                            "  WHERE CD_ENTRADA = " & Codigo_Pesquisado
                                End If


                            Case "2"

                                ' When frm_Chamou names the billing note items form,
                                ' RetornarSqlPesquisaItens supplies the whole query. The copy
                                ' block then expects the common columns from it, and also
                                ' VL_DESCONTO when discounts are not deducted.
                                If frm_Chamou = "frm_Notas_Faturamento_Itens" Then
                                    StSql = RetornarSqlPesquisaItens()
                                Else
                                    ' Billing note header with header and item discounts combined
                                    ' into VL_DESCONTO, which the tag 2 rule after the copy reads.
                                    StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL, " & _
                                        "        (VL_DESCONTO + VL_DESCONTO_ITENS) AS VL_DESCONTO " & _
                                        "   FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                                End If

                            Case "3"
                                ' Payable title header, with VL_TITULO renamed to VL_TOTAL.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TITULO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            Case "4"
                                ' Receivable title header, with VL_TITULO renamed to VL_TOTAL and
                                ' the client columns renamed to the entity names.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TITULO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            Case "5"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        (VL_ENTRADA + VL_SAIDA) AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            Case "6"
                                StSql = " SELECT CD_TRANSFERENCIA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_TRANSFERENCIA AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TRANSFERENCIA AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & _
                                        "  WHERE CD_TRANSFERENCIA = " & Codigo_Pesquisado

                            Case "7"
                                ' Issued note header with the same combined discount column, read
                                ' by the tag 7 rule after the copy.
                                StSql = " SELECT CD_NOTA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL, " & _
                                        "        (VL_DESCONTO + VL_DESCONTO_ITENS) AS VL_DESCONTO " & _
                                        "   FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                        "  WHERE CD_NOTA = " & Codigo_Pesquisado

                            Case "8"
                                StSql = " SELECT CD_ORDEM AS CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_ORDEM_SERVICO " & _
                                        "  WHERE CD_ORDEM = " & Codigo_Pesquisado


                            Case "10"
                                ' Payable settlement row. The other additions and other deductions
                                ' columns are added by the settlement block below as additions
                                ' minus deductions.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_PAGAMENTO AS VL_TOTAL, " & _
                                        "        VL_OUTRAS_DEDUCOES_CP, " & _
                                        "        VL_OUTROS_ACRESCIMOS_CP " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & _
                                        "    AND NR_PARCELA  = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text) & _
                                        "    AND CD_ITEM = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text)
                            Case "11"
                                ' Receivable settlement row, with the other additions and
                                ' deductions for the settlement block. VL_DESCONTO is selected
                                ' too, but that block takes the discount from the form box.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_PAGAMENTO AS VL_TOTAL, " & _
                                        "        VL_DESCONTO, " & _
                                        "        VL_OUTRAS_DEDUCOES_CR, " & _
                                        "        VL_OUTROS_ACRESCIMOS_CR " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & _
                                        "    AND NR_PARCELA  = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text) & _
                                        "    AND CD_ITEM = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text)

                            Case "13"
                                ' Purchase note item, selecting only VL_TOTAL. The displayed value
                                ' is replaced afterwards by a computed lookup in the tag 13
                                ' branch.
                                StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                                        "  WHERE CD_ENTRADA = " & Codigo_Pesquisado & _
                                        "    AND CD_ITEM = " & Val(frm_NotaFiscal_Entrada_Itens.ed_Item.Text)


                            Case "14"
                                ' Payable installment. The launch comes from Codigo_Pesquisado and
                                ' the installment number from
                                ' frm_Financeiro_Titulos_APagar_Parcelas.ed_NrParcela.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_FORNECEDOR AS CD_ENTIDADE, " & _
                                        "        DS_FORNECEDOR AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_PARCELA AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & " AND NR_PARCELA  = " & Val(frm_Financeiro_Titulos_APagar_Parcelas.ed_NrParcela.Text)

                            Case "15"
                                ' Receivable installment, with the installment number taken from
                                ' frm_Financeiro_Titulos_AReceber_Parcelas.ed_NrParcela.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_PARCELA AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & " AND NR_PARCELA  = " & Val(frm_Financeiro_Titulos_AReceber_Parcelas.ed_NrParcela.Text)

                            Case "16"
                                StSql = " SELECT CD_REQUISICAO AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_REQUISICAO " & _
                                        "  WHERE CD_REQUISICAO = " & Codigo_Pesquisado

                            Case "17"
                                ' The same header-or-item choice for production consumption as in
                                ' the other regimes.
                                If EhDesdobramentoCapaOrdemProducao() Then
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                    " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                    "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                    "        DT_ENTRADA AS DT_EMISSAO, " & _
                                    "        DS_LOGIN, " & _
                                    "       (SELECT ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA), 0) FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & Codigo_Pesquisado & ") AS VL_TOTAL " & _
                                    "   FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " & _
                                    "  WHERE CD_ENTRADA = " & Codigo_Pesquisado
                                Else
                                    StSql = " SELECT CD_ENTRADA AS CD_LANCAMENTO, " & _
                                    " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                    "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                    "        DT_ENTRADA AS DT_EMISSAO, " & _
                                    "        DS_LOGIN, " & _
                                    "        VL_CUSTO_TOTAL_QUANTIDADE_APONTADA AS VL_TOTAL " & _
                                    "   FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " & _
                                    "  WHERE CD_ENTRADA = " & Codigo_Pesquisado & _
                                    "     AND CD_ITEM = " & Val(frm_Ordem_Producao_Consumo.ed_Item.Text)
                                End If

                            Case "18"
                                StSql = " SELECT CD_ORDEM AS CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_ORDEM_SERVICO_ITENS " & _
                                        "  WHERE CD_ORDEM = " & Codigo_Pesquisado & _
                                        "    AND CD_ITEM = " & Val(frm_Ordem_Servico_Produtos.ed_Item.Text)

                            Case "19"
                                StSql = " SELECT CD_ORDEM_COMPRA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL " & _
                                        "   FROM DBO.SEL_COMPRAS_ORDEM_COMPRA " & _
                                        "  WHERE CD_ORDEM_COMPRA = " & Codigo_Pesquisado
                                ' As in regime 1, this is cleared only after being concatenated
                                ' into the query, so only later readers of the shared variable see
                                ' 0.
                                Codigo_Pesquisado = 0

                            Case "20"

                                ' In this regime the purchase order item query returns VL_TOTAL
                                ' without the discount or other-charge columns.
                                StSql = " SELECT CD_ORDEM_COMPRA AS CD_LANCAMENTO, " &
                                        " 	     CD_ENTIDADE, " &
                                        "        DS_ENTIDADE, " &
                                        "        DT_EMISSAO, " &
                                        "        DS_LOGIN, " &
                                        "        VL_TOTAL " &
                                        "   FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS  " &
                                        "  WHERE CD_ORDEM_COMPRA = " & Codigo_Pesquisado &
                                        "     AND CD_ITEM = " & Val(frm_Compras_Ordem_Compra_Itens.ed_Item.Text)

                            Case "21"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_FINANCEIRO_PROJECOES " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                            Case "22"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        CD_OBRA, " & _
                                        "        DS_OBRA, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_VEICULOS_HORAS_TRABALHADAS_CUSTOS " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                            Case 23
                                ' The same split on frm_Chamou_Custo as in regime 1, except that
                                ' the services query here returns VL_TOTAL without subtracting the
                                ' item discount.
                                Select Case frm_Chamou_Custo
                                    Case "frm_Notas_Faturamento_NFSe"
                                        StSql = " SELECT CD_LANCAMENTO, " & _
                                                " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                                "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                                "        DT_EMISSAO, " & _
                                                "        DS_LOGIN, " & _
                                                "        VL_TOTAL, " & _
                                                "       (VL_DESCONTO + VL_DESCONTO_ITENS) AS VL_DESCONTO " & _
                                                "   FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                                "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado
                                    Case "frm_Notas_Faturamento_Servicos"
                                        StSql = " SELECT CD_LANCAMENTO, " & _
                                                " 	     CD_ENTIDADE, " & _
                                                "        DS_ENTIDADE, " & _
                                                "        DS_LOGIN, " & _
                                                "        DT_EMISSAO, " & _
                                                "        DS_LOGIN, " & _
                                                "        VL_TOTAL, " & _
                                                "        VL_DESCONTO_ITEM " & _
                                                "   FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS " & _
                                                "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado & _
                                                "    AND CD_ITEM = " & Val(frm_Notas_Faturamento_Servicos.ed_Item.Text)
                                End Select

                            Case "24"
                                ' Issued note item, filtered by the item in
                                ' frm_Outras_Notas_Itens.ed_Item, with the entity name looked up
                                ' in TBL_ENTIDADES.
                                StSql = " SELECT CD_NOTA AS CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        " 	     (SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = SEL_NOTAS_EMITIDAS_ITENS.CD_ENTIDADE ) AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL, " & _
                                        "        VL_DESCONTO " & _
                                        "   FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                        "  WHERE CD_NOTA = " & Codigo_Pesquisado &
                            "    AND CD_ITEM = " & Val(frm_Outras_Notas_Itens.ed_Item.Text)

                            Case "25"
                                ' The same billing note query as the header branch of tag 2 in
                                ' this regime.
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_CLIENTE AS CD_ENTIDADE, " & _
                                        "        DS_CLIENTE AS DS_ENTIDADE, " & _
                                        "        DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_TOTAL, " & _
                                        "        (VL_DESCONTO + VL_DESCONTO_ITENS) AS VL_DESCONTO " & _
                                        "   FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                            Case "99"
                                StSql = " SELECT CD_LANCAMENTO, " & _
                                        " 	     CD_ENTIDADE, " & _
                                        "        DS_ENTIDADE, " & _
                                        "        DT_LANCAMENTO AS DT_EMISSAO, " & _
                                        "        DS_LOGIN, " & _
                                        "        VL_LANCAMENTO AS VL_TOTAL " & _
                                        "   FROM DBO.SEL_CONTABIL_LANCAMENTOS_CTB " & _
                                        "  WHERE CD_LANCAMENTO = " & Codigo_Pesquisado

                        End Select
                        If Me.Tag <> 999 Then
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            0,
                                            Rst,
                                            StSql)
                            StSql = String.Empty

                            ' As in the other regimes, nothing is copied when no row matches, and
                            ' when several rows match only the first is read.
                            If .RecordCount > 0 Then
                                Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                                ed_Lancamento.Text = .Fields("CD_LANCAMENTO").Value
                                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then ed_Entidade.Text = .Fields("CD_ENTIDADE").Value
                                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = (.Fields("DS_ENTIDADE").Value)
                                ed_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                                ed_Usuario.Text = .Fields("DS_LOGIN").Value

                                If Me.Tag <> 20 Then
                                    ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                                End If


                                Select Case Me.Tag

                                    ' For tag 1, a positive totalCalculado overrides the value
                                    ' from the query; zero or a negative value leaves VL_TOTAL in
                                    ' place.
                                    Case 1
                                        If totalCalculado > 0 Then
                                            ed_VlTotal.Text = totalCalculado
                                        End If

                                    Case "13"
                                        ' Busca_Campo_Tabela computes VL_TOTAL + VL_IPI +
                                        ' VL_ICMS_SUBST + VL_FCP_ST (null taken as 0) + VL_FRETENF
                                        ' + VL_OUTROS - VL_DESCONTO - VL_DESCONTO_ITEM, aliased
                                        ' VL_CALCULO, for the entry and item typed on
                                        ' frm_NotaFiscal_Entrada_Itens. Example: 1000 + 100 + 50 +
                                        ' 0 + 30 + 10 - 20 - 50 = 1120.
                                        ed_VlTotal.Text = Busca_Campo_Tabela(
                                            System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            "VL_CALCULO",
                                            "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                            "CD_ENTRADA = " & Val(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) & " AND CD_ITEM = " & Val(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & " AND CD_ITEM = " & Val(frm_NotaFiscal_Entrada_Itens.ed_Item.Text),
                                            "(VL_TOTAL + VL_IPI + VL_ICMS_SUBST + ISNULL(VL_FCP_ST,0) + VL_FRETENF + VL_OUTROS - VL_DESCONTO - VL_DESCONTO_ITEM)",
                                            "")

                                    ' The vehicle and site are stored exactly as in regime 1, each
                                    ' only when its column is present.
                                    Case "22"
                                        If IsNumeric(.Fields("CD_ENTIDADE").Value) Then Cod_Veiculo = .Fields("CD_ENTIDADE").Value
                                        If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then Desc_Veiculo = .Fields("DS_ENTIDADE").Value

                                        If IsNumeric(.Fields("CD_OBRA").Value) Then Cod_Obra = .Fields("CD_OBRA").Value
                                        If Not IsDBNull(.Fields("DS_OBRA").Value) Then Desc_Obra = .Fields("DS_OBRA").Value

                                    ' Sales note. When deduzirDescontoCustoNotaVenda is set, the
                                    ' net VL_TOTAL is shown. Otherwise the combined discount is
                                    ' added back, so 800 plus a discount of 50 shows 850.
                                    Case "2" ' Nota Fiscal de Venda
                                        If deduzirDescontoCustoNotaVenda Then
                                            ed_VlTotal.Text = CDbl(.Fields("VL_TOTAL").Value)
                                        Else
                                            ed_VlTotal.Text = CDbl(.Fields("VL_TOTAL").Value) + CDbl(.Fields("VL_DESCONTO").Value)
                                        End If

                                    ' Issued notes follow the same rule, driven by
                                    ' deduzirDescontoCustoOutrasNotas, with VL_DESCONTO from the
                                    ' tag 7 query.
                                    Case "7" ' Outras Notas
                                        If deduzirDescontoCustoOutrasNotas Then
                                            ed_VlTotal.Text = CDbl(.Fields("VL_TOTAL").Value)
                                        Else
                                            ed_VlTotal.Text = CDbl(.Fields("VL_TOTAL").Value) + CDbl(.Fields("VL_DESCONTO").Value)
                                        End If

                                End Select

                                ' Settlement caller in regime 3. Tags 1 to 4 use the summed table
                                ' interest. Tags 10 and 11 use the typed form values plus the
                                ' row's other additions and deductions. A blank total box becomes
                                ' 0,00 instead of being converted.
                                If frm_Chamou_Custo = "frm_Financeiro_Baixa_Titulos_Baixa" Then
                                    Dim x_Vlr_Juros As String = ""
                                    Dim x_Vlr_Desconto As String = ""

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Juros."
                                    Application.DoEvents()
                                    Select Case Me.Tag
                                        Case "1", "3" ' Titulos a Pagar
                                            ' 1 cp / 3 pagamentos
                                            x_Vlr_Juros = Sum_Campo_Tabela("VL_JURO", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "CD_LANCAMENTO = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text))
                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            ' x_Vlr_Desconto is never assigned for these tags, so
                                            ' it stays as empty text, becomes 0 here, and the
                                            ' subtraction leaves the total unchanged.
                                            If Not IsNumeric(x_Vlr_Desconto) Then x_Vlr_Desconto = 0
                                            ' CDbl of blank text would throw, hence the Trim test
                                            ' and the literal 0,00 written with a comma decimal.
                                            If Trim(ed_VlTotal.Text) <> "" Then
                                                ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros - x_Vlr_Desconto
                                            Else
                                                ed_VlTotal.Text = "0,00"
                                            End If

                                        Case "2", "4" 'Titulos a Receber
                                            ' 2 cr / 4 recebimentos
                                            x_Vlr_Juros = Sum_Campo_Tabela("VL_JURO", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & Val(frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text))
                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            ' As for payables, the discount is never filled here,
                                            ' so only the summed receivable interest changes the
                                            ' total.
                                            If Not IsNumeric(x_Vlr_Desconto) Then x_Vlr_Desconto = 0
                                            If Trim(ed_VlTotal.Text) <> "" Then
                                                ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros - x_Vlr_Desconto
                                            Else
                                                ed_VlTotal.Text = "0,00"
                                            End If

                                        Case "10" ' Baixas de Titulos a Pagar
                                            x_Vlr_Juros = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlJuros.Text
                                            ' The discount is always read from the form here; the
                                            ' payable flag below decides whether it is subtracted.
                                            x_Vlr_Desconto = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text

                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            If Not IsNumeric(x_Vlr_Desconto) Then x_Vlr_Desconto = 0

                                            If Trim(ed_VlTotal.Text) <> "" Then
                                                If X_Deduzir_Desconto_Custo_CP Then
                                                    ' Flag on: total + (interest - discount) + (other
                                                    ' additions - other deductions). Example: 500,
                                                    ' interest 10, discount 20, additions 5 and
                                                    ' deductions 3 give 500 - 10 + 2 = 492.
                                                    ed_VlTotal.Text = ed_VlTotal.Text + (x_Vlr_Juros - x_Vlr_Desconto) + (.Fields("VL_OUTROS_ACRESCIMOS_CP").Value - .Fields("VL_OUTRAS_DEDUCOES_CP").Value)
                                                Else
                                                    ' Flag off: the discount is ignored, so the same
                                                    ' figures give 500 + 10 + (5 - 3) = 512.
                                                    ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros + (.Fields("VL_OUTROS_ACRESCIMOS_CP").Value - .Fields("VL_OUTRAS_DEDUCOES_CP").Value)
                                                End If
                                            Else
                                                ed_VlTotal.Text = "0,00"
                                            End If

                                        Case "11" '  Baixas de Titulos a Receber
                                            x_Vlr_Juros = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlJuros.Text
                                            ' The receivable discount is also always read, and
                                            ' X_Deduzir_Desconto_Custo_CR decides whether it is
                                            ' subtracted.
                                            x_Vlr_Desconto = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlDesconto.Text

                                            If Not IsNumeric(x_Vlr_Juros) Then x_Vlr_Juros = 0
                                            If Not IsNumeric(x_Vlr_Desconto) Then x_Vlr_Desconto = 0

                                            If Trim(ed_VlTotal.Text) <> "" Then

                                                If X_Deduzir_Desconto_Custo_CR Then
                                                    ' Flag on, using the receivable additions and
                                                    ' deductions columns. Example: 800, interest 12,
                                                    ' discount 30, additions 4 and deductions 6 give 800
                                                    ' - 18 - 2 = 780.
                                                    ed_VlTotal.Text = ed_VlTotal.Text + (x_Vlr_Juros - x_Vlr_Desconto) + (.Fields("VL_OUTROS_ACRESCIMOS_CR").Value - .Fields("VL_OUTRAS_DEDUCOES_CR").Value)
                                                Else
                                                    ' Flag off: the discount is ignored, so the same
                                                    ' figures give 800 + 12 - 2 = 810.
                                                    ed_VlTotal.Text = CDbl(ed_VlTotal.Text) + x_Vlr_Juros + (.Fields("VL_OUTROS_ACRESCIMOS_CR").Value - .Fields("VL_OUTRAS_DEDUCOES_CR").Value)
                                                End If
                                            Else
                                                ed_VlTotal.Text = "0,00"
                                            End If

                                    End Select

                                End If

                            End If
                            .Close()

                            Rst = Nothing
                        End If
                    End With

            End Select

            ' Formata_Campos runs for every regime, including when nothing was read, and is
            ' skipped only when an exception jumps to the Catch.
            Formata_Campos()

        Catch ex As Exception

            ' Releases the recordset when the failure happened before the branch closed it. After
            ' that point Rst is already Nothing and is passed as it is.
            Fechar_Recordset(Rst)
            ' Reflection supplies the method name for the text, which is sent to Trata_Erros
            ' together with the form's Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

            Exit Sub

        End Try

    End Sub

End Class
