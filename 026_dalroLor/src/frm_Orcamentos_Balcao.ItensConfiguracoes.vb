' Loads and maintains the counter quote's items grid and the settings it depends on.
' Carrega_Grid_Itens reads the item view for lbl_Cod, binds it to dgv_Detalhamento and restores
' the remembered row. It then computes the margin and profit totals by one of three methods,
' chosen by UtilizarMetodoGlobalCalculoMargem and X_Metodo_Calculo_Margem. The
' Carrega_Configuracoes procedures copy user, company and branch rows into form-level fields that
' later steps read, such as Controla_Botoes_Itens reading Usa_Tipo_Embalagem. Item saving draws on
' the ICMS rate, lot, stock, observation and renumbering helpers here. Most procedures report
' errors through Trata_Erros instead of raising them.
Imports System.ComponentModel
Imports System.Text
Imports ADODB

''' <summary>
''' The item, configuration and lot procedures of the counter quotation, taken from the quotation
''' items screen (frm_Orcamentos_Itens) and the counter order (frm_Pedidos_Balcao) that this screen
''' joins in one window: the quotation code is lbl_Cod and the item observation txt_OBS_Item.
''' </summary>
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Public Sub Carrega_Grid_Itens()
        Try

            ' A new DataSet and BindingSource are built on each call, so the grid is rebound
            ' rather than refreshed in place.
            Dim Base_Itens As New DataSet
            Dim BS_Itens As New BindingSource

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' Loading_Inicia is paired with Loading_Fim after the totals are computed.
            Call Loading_Inicia(False)

            ' CD_ITEM_REAL numbers the lines from 1 in CD_ITEM order; the removal column shows the
            ' same text on every line.
            Call Set_Data_Pesquisa("SELECT ROW_NUMBER() OVER(ORDER BY CD_ITEM ASC) AS CD_ITEM_REAL, SEL_ORCAMENTOS_ITENS.*, " &
                                   "(VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO, 'Remover' AS X_EXCLUIR_PRODUTO " &
                                   "FROM DBO.SEL_ORCAMENTOS_ITENS " &
                                   String.Format("WHERE (CD_ORCAMENTO = {0}) ", Val(lbl_Cod.Text)) &
                                   "ORDER BY CD_ITEM", Base_Itens, "SEL_ORCAMENTOS_ITENS", 0)

            ' Set_Data_Pesquisa filled Base_Itens under the table name SEL_ORCAMENTOS_ITENS. Val
            ' turns an empty or non-numeric lbl_Cod into 0, so an unsaved quote binds an empty
            ' grid.
            BS_Itens.DataSource = Base_Itens
            BS_Itens.DataMember = Base_Itens.Tables("SEL_ORCAMENTOS_ITENS").TableName
            dgv_Detalhamento.DataSource = BS_Itens

            ' On an empty grid Linha_Atual is reset to 0, so the next reload starts from the first
            ' row.
            If dgv_Detalhamento.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' The selection and scroll position from before the reload are restored while the
                ' line is still there.
                If Linha_Atual >= 0 AndAlso Linha_Atual < dgv_Detalhamento.RowCount Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If

                Dim Tabela As DataTable = Base_Itens.Tables(0)
                ' Calcula_Custo_Item gives the items' cost. Together with the summed VL_LIQUIDO,
                ' it feeds the margin-on-sale and markup formulas below.
                Dim vl_custo_total As Double = CDbl(Calcula_Custo_Item())
                Dim vl_liquido_total As Double = CDbl(Tabela.Compute("Sum(VL_LIQUIDO)", ""))

                ' Example for the margin-on-sale branch: cost 80 and net 100 give (80 - 100) / 100
                ' * -100 = 20. Example for the global branch: margin values summing 30 over line
                ' totals summing 150 give 30 / 150 * 100 = 20.
                If UtilizarMetodoGlobalCalculoMargem Then
                    ' Global method: the margin value weighted by the line totals.
                    ed_PrTotal_Media_Margem.Text = CStr(CDbl(Tabela.Compute("Sum(VL_MARGEM_CALCULADA)", "")) / CDbl(Tabela.Compute("Sum(VL_TOTAL)", "")) * 100)
                ElseIf X_Metodo_Calculo_Margem = False Then
                    ' Plain average of the per-line percentages.
                    ed_PrTotal_Media_Margem.Text = CStr(CDbl(Tabela.Compute("Sum(PR_MARGEM_CALCULADA)", "")) / dgv_Detalhamento.RowCount)
                Else
                    ' Margin on sale: (net - cost) / net * 100.
                    ed_PrTotal_Media_Margem.Text = CStr((vl_custo_total - vl_liquido_total) / vl_liquido_total * -100)
                End If

                ' Example with X_Metodo_Calculo_Margem on: cost 80 and net 100 give a markup of
                ' (80 - 100) / 80 * -100 = 25 and a margin value of 20. With it off, profit is the
                ' plain average of PR_LUCRO_CALCULADO over the rows, and the margin value is the
                ' sum of VL_MARGEM_CALCULADA.
                If X_Metodo_Calculo_Margem = False Then
                    ed_VlTotal_Media_Lucro.Text = CStr(CDbl(Tabela.Compute("Sum(PR_LUCRO_CALCULADO)", "")) / dgv_Detalhamento.RowCount)
                    ed_VlTotal_Media_Margem.Text = CStr(CDbl(Tabela.Compute("Sum(VL_MARGEM_CALCULADA)", "")))
                Else
                    ' Markup on cost: (net - cost) / cost * 100, and the margin value net - cost.
                    ed_VlTotal_Media_Lucro.Text = CStr((vl_custo_total - vl_liquido_total) / vl_custo_total * -100)
                    ed_VlTotal_Media_Margem.Text = CStr(vl_liquido_total - vl_custo_total)
                End If

                ' Users whose settings hide the margin do not get the margin columns.
                If _configuracoesUsuario IsNot Nothing AndAlso _configuracoesUsuario.ExibirMargemOrcamentos = False Then
                    ' The columns are removed after the totals were taken from the DataTable, so
                    ' the totals fields are still filled for these users.
                    If dgv_Detalhamento.Columns.Contains("PR_LUCRO_CALCULADO") Then dgv_Detalhamento.Columns.Remove("PR_LUCRO_CALCULADO")
                    If dgv_Detalhamento.Columns.Contains("PR_MARGEM_CALCULADA") Then dgv_Detalhamento.Columns.Remove("PR_MARGEM_CALCULADA")
                    If dgv_Detalhamento.Columns.Contains("VL_MARGEM_CALCULADA") Then dgv_Detalhamento.Columns.Remove("VL_MARGEM_CALCULADA")
                End If

                ' The "Standard" format gives two decimals with group separators for the current
                ' culture; for example, 1234.5 becomes 1,234.50 under en-US.
                ed_VlTotal_Media_Lucro.Text = Format(ed_VlTotal_Media_Lucro.Text, "Standard")
                ed_VlTotal_Media_Margem.Text = Format(ed_VlTotal_Media_Margem.Text, "Standard")
                ed_PrTotal_Media_Margem.Text = Format(ed_PrTotal_Media_Margem.Text, "Standard")
            End If

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Renumbers the quotation's items from 1 in the order they are read.</summary>
    Private Sub Atualiza_Item()
        Try

            Dim Recordset As New Recordset

            With Recordset

                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount known before the loop, and lets the loop
                ' read a local copy while the table is updated.
                .CursorLocation = CursorLocationEnum.adUseClient

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset,
                                     "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & Val(lbl_Cod.Text) & ") ORDER BY CD_ITEM")

                If .RecordCount > 0 Then

                    Dim Contador As Integer = 1

                    .MoveFirst()

                    ' Rows are read in ascending CD_ITEM order, and each new number is at most the
                    ' old one. So with distinct positive numbers, no row is renamed to a number
                    ' still held by an unread row. Example: items 1, 3 and 7 become 1, 2 and 3.
                    Do While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS " &
                                        "SET CD_ITEM = " & Contador & " " &
                                        "WHERE (CD_ORCAMENTO = " & Val(lbl_Cod.Text) & ") " &
                                        "AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Contador = Contador + 1
                        .MoveNext()
                    Loop

                End If

                .Close()

            End With

            ' The MD5 record covers every item of the quote, since any of them may have been
            ' renumbered; it is rewritten even when the quote has no items.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Val(lbl_Cod.Text)), "TBL_ORCAMENTOS_ITENS", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Renumbers the user's lines of TMP_IMPORTAR_LANCAMENTOS from 1.</summary>
    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            System.Windows.Forms.Application.DoEvents()

            Dim rs As New ADODB.Recordset

            rs.ActiveConnection = ConexaoBd.CnBanco
            ' 3 is adUseClient, the same client cursor the other readers here set by name, so
            ' RecordCount is usable.
            rs.CursorLocation = 3

            ' Only the logged user's import rows are renumbered; other users' pending rows keep
            ' their numbers.
            rs.Open("SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            Codigo_Pesquisado = 0

            If rs.RecordCount > 0 Then
                rs.MoveFirst()

                Dim i As Long = 1

                Do While Not rs.EOF
                    ' Rows are addressed by CD_ID, so repeated CD_ITEM values still get distinct
                    ' numbers. The SELECT has no ORDER BY, so the numbering follows the row order
                    ' the server returns.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & i & " WHERE CD_ID = " & rs.Fields("CD_ID").Value)
                    i += 1
                    rs.MoveNext()
                Loop
            End If

            rs.Close()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment on four grids by column name. If a name is missing from its grid, that
    ''' line fails, the remaining settings are skipped, and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            'Aba detalhamento
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ITEM_REAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Aba Ultimos Orçamentos
            dgv_Ultimos_Orcamentos.Columns("DT_EMISSAO_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ultimos_Orcamentos.Columns("VL_UNITARIO_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ultimos_Orcamentos.Columns("NR_QUANTIDADE_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Aba Orçamentos Clientes
            dgv_Orcamentos_Clientes.Columns("DT_EMISSAO_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Clientes.Columns("DS_STATUS_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Orcamentos_Clientes.Columns("VL_TOTAL_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Aba Ultima Venda
            dgv_UltimaVenda.Columns("DT_EMISSAO_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_UltimaVenda.Columns("VL_UNITARIO_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns("NR_QUANTIDADE_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Altera modo se carregamento das colunas
            dgv_Detalhamento.AutoGenerateColumns = False
            ' With AutoGenerateColumns off, later rebinding, such as in Carrega_Grid_Itens, fills
            ' only the columns already defined with these styles instead of adding one per data
            ' field.
            dgv_Historico_Alteracoes.AutoGenerateColumns = False
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Ultimos_Orcamentos.AutoGenerateColumns = False
            dgv_Orcamentos_Clientes.AutoGenerateColumns = False
            dgv_Pedidos_Itens.AutoGenerateColumns = False
            dgv_UltimaVenda.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies three of the logged user's settings into form fields: whether quote values may be
    ''' changed, the maximum discount percentage on outgoing documents, and the permission for
    ''' values below the portfolio minimum.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim Recordset As New Recordset

            With Recordset

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset,
                                     "SELECT X_ALTERA_VALOR_ORCAMENTO, " &
                                     "       PR_MAXIMO_DESCONTO_SAIDAS, " &
                                     "       X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA " &
                                     "FROM DBO.TBL_USUARIOS " &
                                     "WHERE CD_CODUSUARIO = " & Codigo_Usuario)

                X_Altera_Valor_Orcamento = .Fields("X_ALTERA_VALOR_ORCAMENTO").Value
                Pr_Maximo_Desconto_Usuario = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value
                autorizaValorInferiorMinimoCarteira = .Fields("X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA").Value

                .Close()

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the company's packaging-type and warehouse-control flags into Usa_Tipo_Embalagem and
    ''' Usa_Controle_por_Almoxarifado. Controla_Botoes_Itens compares the packaging flag with 1.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Recordset As New Recordset

            With Recordset

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset,
                                     "SELECT X_USA_TIPO_EMBALAGEM, X_USA_CONTROLE_ALMOXARIFADO " &
                                     "FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa)

                ' The flags are kept as 1 or 0.
                Usa_Tipo_Embalagem = If(.Fields("X_USA_TIPO_EMBALAGEM").Value = True, 1, 0)
                Usa_Controle_por_Almoxarifado = If(.Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True, 1, 0)

                .Close()

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch's decimal places for quantity and unit value and its default warehouse,
    ''' then applies the decimal places to the item grid's number formats.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim rs As New Recordset

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs,
                                "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, " &
                                "CD_ALMOXARIFADO_PADRAO FROM " &
                                "DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial &
                                " AND CD_EMPRESA = " & Codigo_Empresa)

                ' When the branch row is found, a null column keeps the field's earlier value.
                ' When no row is found, both decimal counts fall back to 2 and the default
                ' warehouse is left unchanged.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If

                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' For example, 3 gives format "n3". A count of zero leaves the column's format.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets gerarObservacao from X_GERAR_OBSERVACAO_REGRA_AUTOMATICO in the first row of the
    ''' billing settings, converting the column's text with CBool. With no table or no row, the flag
    ''' keeps its value. AtualizarObservacoes reads it.
    ''' </summary>
    Private Sub CarregarConfiguracaoObservacao()

        Dim y As DataSet = Funcoes.Get_Configuracoes_Faturamento()
        If y.Tables.Count > 0 Then
            If y.Tables(0).Rows.Count > 0 Then
                gerarObservacao = CBool(y.Tables(0).Rows(0)("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").ToString)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the observation rule of the item into DS_OBS: straight away when the billing setting
    ''' generates it automatically, otherwise when the user agrees.
    ''' </summary>
    Private Sub AtualizarObservacoes()
        Try

            ' Get_Regra_OBS_NF_Item receives the quote, the item, the current observation and 4,
            ' and returns the rule's observation text for this item.
            Dim x_OBS = Funcoes.Get_Regra_OBS_NF_Item(lbl_Cod.Text, ed_Item.Text, txt_OBS_Item.Text.Trim, 4)
            ' x_OBS keeps the rule text only when it is non-blank and the typed observation does
            ' not start with it; IndexOf is -1 when the text is absent and 0 when it begins the
            ' observation. Otherwise x_OBS becomes the typed observation.
            x_OBS = If(Trim(x_OBS) <> "" AndAlso txt_OBS_Item.Text.IndexOf(x_OBS) <> 0, x_OBS.Trim, txt_OBS_Item.Text.Trim)

            ' When x_OBS fell back to a non-blank observation with no leading spaces, IndexOf
            ' returns 0 here and nothing is written; passing this test means the rule text is on
            ' offer.
            If Trim(x_OBS) <> "" AndAlso txt_OBS_Item.Text.IndexOf(x_OBS) <> 0 Then

                Dim gravarRegra As Boolean = gerarObservacao
                If Not gerarObservacao Then
                    ' The question defaults to No through vbDefaultButton2, so pressing Enter
                    ' keeps the typed observation.
                    gravarRegra = MsgBox("Atualizar Observações de Acordo com a Regra?", vbYesNo + vbDefaultButton2 + vbQuestion, My.Application.Info.Title) = vbYes
                End If

                ' Once inside, the row is updated either way: with the rule text when it was
                ' accepted or is automatic, otherwise with the trimmed typed text.
                Executar_Consulta("UPDATE TBL_ORCAMENTOS_ITENS SET DS_OBS = ? WHERE CD_ORCAMENTO = ? AND CD_ITEM = ?",
                                  CStr(If(gravarRegra, x_OBS.Trim, txt_OBS_Item.Text.Trim)), CLng(Val(lbl_Cod.Text)), CLng(Val(ed_Item.Text)))

                Procedures.Atualiza_Registro_D4(lbl_Cod.Text, ed_Item.Text, "ORCAMENTO_ITEM", True, 1)
                Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", Val(lbl_Cod.Text)), "TBL_ORCAMENTOS_ITENS", "")
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the company repository for the current company's lot-control setting.
    ''' </summary>
    Private Function ObterConfiguracaoGerenciamentoLotesEmpresa() As Boolean

        Return _empresaRepositorio.ObterEmpresa(Variaveis.Codigo_Empresa).UsaControleLotes

    End Function

    ''' <summary>
    ''' Fills lblLote with DS_LOTE from the TBL_LOTES row whose CD_LOTE matches, through the shared
    ''' secondary-lookup helper; a non-numeric code just clears the label.
    ''' </summary>
    Private Sub BuscaPesquisaSecundariaLote(codigoLote As String)
        Try
            If IsNumeric(codigoLote) Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(codigoLote, "TBL_LOTES", lblLote, txtLote, "DS_LOTE", "CD_LOTE", "", True, False)
            Else
                lblLote.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the lot typed for the product against the quotation; a lot that fails keeps the focus
    ''' in the field with the reason shown beside it.
    ''' </summary>
    Private Sub txtLote_Validating(sender As Object, e As CancelEventArgs) Handles txtLote.Validating
        ' Without a numeric product there is nothing to check the lot against, so any lot text
        ' passes.
        If Not IsNumeric(txt_Produto.Text) Then Exit Sub
        Dim codigoMaterial As Integer = Integer.Parse(txt_Produto.Text)
        ' An empty lot field is checked as lot 0, and an unsaved quotation as 0.
        Dim codigoLote As Integer = Integer.Parse(If(String.IsNullOrEmpty(txtLote.Text), "0", txtLote.Text))
        Dim codigoOrcamento As Integer = If(IsNumeric(lbl_Cod.Text), Integer.Parse(lbl_Cod.Text), 0)
        Dim mensagemErro As String = String.Empty
        ' mensagemErro is the text shown beside the field when VerificarLote refuses the lot.
        If Not _loteServico.VerificarLote(codigoOrcamento, codigoMaterial, codigoLote, mensagemErro, Nothing, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtLote, mensagemErro, ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)
            ' The lot description is looked up only after the error icon has been cleared.
            BuscaPesquisaSecundariaLote(txtLote.Text)
        End If
    End Sub

    ''' <summary>The next three are the quotation screen's own (frm_Orcamentos), on the same fields here.</summary>
    Private Sub ValidarValorDescontoPermitido(valorProdutos As Decimal, valorServicos As Decimal)
        Try
            ' The company and branch setting chooses the discount base: 1 means products only, 2
            ' means services only, and any other value means both. ISNULL turns a null setting
            ' into 0.
            Dim nrMetodoDescontoRateado = Funcoes.retornarValorConsulta(Of Integer)(
                String.Format("SELECT ISNULL(NR_METODO_DESCONTO_RATEADO, 0) FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}",
                              Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), 0, False)

            ' Example: products 300 and services 200. With method 1 the base is 300, so a discount
            ' of 350 is refused and both discount fields are reset to 0. With method 0 the base is
            ' 500 and the same discount passes.
            Dim percentualPermitido = CDbl(valorProdutos) + CDbl(valorServicos)

            If nrMetodoDescontoRateado = 1 Then percentualPermitido = CDbl(valorProdutos)
            If nrMetodoDescontoRateado = 2 Then percentualPermitido = CDbl(valorServicos)


            ' A discount is refused only when it is above zero and above the base. Non-numeric
            ' discount text fails in CDbl and is reported through Trata_Erros.
            If CDbl(txt_VlDesconto.Text) > percentualPermitido And CDbl(txt_VlDesconto.Text) > 0 Then
                MsgBox("NÃO SERÁ POSSÍVEL APLICAR ESTE DESCONTO!" & vbCrLf &
                       "O valor excede a base permitida pela configuração (Produtos/Serviços)." & vbCrLf &
                       "Valor Máximo Permitido: " & Format(percentualPermitido, "Standard"),
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)

                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Builds an Orcamento entity from the screen fields and creates the payment-method validation
    ''' service for it in _lancamentoValidacoes. It returns the parameters for validating an insert
    ''' by the logged user.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento

        Dim orcamento = New Mivorio.Empresarial.Entities.Faturamento.Orcamento.Orcamento

        ' AndAlso makes the comparison with 0 run only on numeric text; empty, non-numeric or
        ' non-positive text becomes 0.
        orcamento.PercentualDesconto =
           If(IsNumeric(txt_PrDesconto.Text) AndAlso txt_PrDesconto.Text > 0, CDbl(txt_PrDesconto.Text), 0)

        orcamento.ValorDesconto =
           If(IsNumeric(txt_VlDesconto.Text) AndAlso txt_VlDesconto.Text > 0, CDbl(txt_VlDesconto.Text), 0)

        orcamento.CodigoEntidade =
           If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0)

        orcamento.ValorMateriais = ed_VlProdutos.Text
        orcamento.ValorServicos = ed_VlServicos.Text
        orcamento.CodigoEmpresa = Codigo_Empresa
        orcamento.CodigoFilial = Codigo_Filial
        orcamento.CodigoStatusSituacao = Funcoes.ToInteger(txt_Status_Situacao.Text, 0)
        ' The payment method has no fallback: its text must be numeric here, and a conversion
        ' failure propagates to the caller because this function has no handler.
        orcamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        orcamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        ' _lancamentoValidacoes is replaced on every call, so it refers to the entity built by the
        ' latest call.
        _lancamentoValidacoes = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, orcamento)

        Return New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento With {
           .Lancamento = orcamento,
           .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
           .CodigoUsuarioLogado = Codigo_Usuario,
           .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao
        }
    End Function

    ''' <summary>
    ''' Returns the service type of the quote type in txt_Tipo_Orcamento. The join keeps only quote
    ''' types whose service type exists, and empty text gives 0. Any failure is thrown on as a new
    ''' Exception without the query's message.
    ''' </summary>
    Private Function BuscarTipoAtendimento() As Integer
        If txt_Tipo_Orcamento.Text = String.Empty Then Return 0

        Dim sql As New StringBuilder
        Try
            sql.AppendLine("SELECT TOP 1 TBL_TIPO_ORCAMENTO.CD_TIPO_ATENDIMENTO AS CD_TIPO_ATENDIMENTO ")
            sql.AppendLine("FROM TBL_TIPO_ORCAMENTO")
            sql.AppendLine("JOIN TBL_TIPO_ATENDIMENTO")
            sql.AppendLine("	ON TBL_TIPO_ATENDIMENTO.CD_TIPO_ATENDIMENTO = TBL_TIPO_ORCAMENTO.CD_TIPO_ATENDIMENTO")
            sql.AppendLine($"WHERE TBL_TIPO_ORCAMENTO.CD_TIPO_ORCAMENTO = {CLng(txt_Tipo_Orcamento.Text)}")

            Return Repositorio.BuscarPorQuery(Of Integer)(sql.ToString())
        Catch ex As Exception
            Throw New Exception
        End Try
    End Function

    ''' <summary>The ICMS rate of the item for the nature and client, as the counter order (frm_Pedidos_Balcao) finds it, on the quotation's views.</summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_CME As String, ByRef Al_ICMS As String)
        Try
            Dim Cod_UF_Cliente As String = ""
            Dim Cod_UF_Empresa As String = ""
            Dim Determina_ISENCAO_ICMS As Long = 0
            Dim Entidade_Contribuinte As Boolean = False
            Dim Al_ICMS_Entidade As String = ""
            Dim Al_ICMS_Detalhamento As String = ""

            ' Without a numeric Cod_CME, the ByRef rate comes back exactly as it was passed in.
            If IsNumeric(Cod_CME) = False Then Exit Sub

            ' From here on the incoming rate is numeric, so the CDbl test in the other-state
            ' branch reads a number.
            If IsNumeric(Al_ICMS) = False Then
                Al_ICMS = CStr(0)
            End If

            'Buscando UF do Cliente
            Cod_UF_Cliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

            'Buscando UF da Empresa
            Cod_UF_Empresa = frm_Principal.st_UF.Text

            Determina_ISENCAO_ICMS = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            'Buscadando Inscrição Estadual da Entidade do Lançamento.
            Al_ICMS_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

            'Verificando se a Entidade é Isenta.
            If Al_ICMS_Entidade = "ISENTO" Then
                Determina_ISENCAO_ICMS = 0
            Else
                Determina_ISENCAO_ICMS = 1
            End If

            'Determinando ISENÇÃO de ICMS quando Entidade for Contribuinte Especial e não possuir alíquota de ICMS no CME.
            'Verificando se a Entidade é Contribuinte ao ICMS
            If IsNumeric(Cod_CME) Then

                Entidade_Contribuinte = False

                'Testando se cliente é Contribuinte ICMS
                If Determina_ISENCAO_ICMS = 1 Then
                    Entidade_Contribuinte = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                Else
                    Entidade_Contribuinte = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                End If

                ' The CME flag checked depends on the registration: X_ICMS_CONTRIBUINTE when it is
                ' anything but ISENTO, X_ICMS_NAO_CONTRIBUINTE when it is ISENTO. Example: an
                ' ISENTO client with a CME whose X_ICMS_NAO_CONTRIBUINTE is False gets rate 0, and
                ' every lookup below is skipped.
                If Entidade_Contribuinte = False Then
                    Al_ICMS = CStr(0)
                    Exit Sub
                End If

            End If

            ' When this check is True, the material's in-state rate is read first. Otherwise the
            ' incoming rate is tested as passed. In both branches a rate of 0 or less falls back
            ' to the same lookups: the branch view's in-state rate when the check holds, or else
            ' the client view's out-of-state rate for non-ISENTO clients and its in-state rate for
            ' ISENTO ones.
            If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()
                'Aliquota Dentro do Material
                Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Val(txt_Produto.Text), "", "")

                'Aliquota do Material menor ou igual a 0
                If CDbl(Al_ICMS) <= 0 Then

                    If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        'Aliquota Dentro da UF da Filial
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Determina_ISENCAO_ICMS = 1 Then
                            'Aliquota Fora da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                        Else
                            'Aliquota Dentro da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                        End If

                    End If

                End If

            Else

                'Aliquota do Material menor ou igual a 0
                If CDbl(Al_ICMS) <= 0 Then

                    ' In this branch a positive incoming rate is kept without any lookup.
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        'Aliquota Dentro da UF da Filial
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Determina_ISENCAO_ICMS = 1 Then
                            'Aliquota Fora da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                        Else
                            'Aliquota Dentro da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                        End If

                    End If

                End If

            End If

            'Trocar a Aliquota Dentro do Estado Cliente pela Aliquota Ordem de Venda na TBL_FILIAL_DETALHAMENTO
            If Cod_UF_Cliente = Cod_UF_Empresa Then

                ' Only when the client's state equals the company state shown in frm_Principal
                ' does a numeric rate from the branch detailing replace the rate found above; a
                ' non-numeric result leaves that rate in place.
                Al_ICMS_Detalhamento = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)

                If IsNumeric(Al_ICMS_Detalhamento) Then
                    Al_ICMS = Al_ICMS_Detalhamento
                End If

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The buttons and fields for a new item (Comando 1, the only one this screen asks for), as the
    ''' counter order (frm_Pedidos_Balcao) sets them: by the user's rights, with the item fields emptied;
    ''' the warehouse and packaging fields follow the company settings.
    ''' </summary>
    Private Sub Controla_Botoes_Itens(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without any of the insert, delete or change rights the screen stays locked.
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                Exit Sub
            End If

            ' Any Comando other than 1 leaves the buttons and fields as they were; only the status
            ' text changes.
            Select Case Comando

                Case 1
                    If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                    End If

                    Configura_Campos(Me)

                    ' The two item-delete buttons follow btn_Excluir, which follows the X_EXCLUIR
                    ' right.
                    btn_Excluir.Enabled = TbPermissoes.Fields.Item("X_EXCLUIR").Value = True
                    btn_Excluir_Item.Enabled = btn_Excluir.Enabled
                    btn_Excluir_Multiplos.Enabled = btn_Excluir.Enabled

                    ' The item snapshots start empty for each new item.
                    ReDim Vetor_Dados_Atual_Itens(0)
                    ReDim Vetor_Dados_Anterior_Itens(0)

                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    If txt_Produto.Enabled = True Then txt_Produto.Focus()

                    txt_VlUnitario.Text = 0
                    txt_NrQuantidade.Text = 0
                    ed_VlTotal.Text = 0
                    lbl_ID.Text = ""
                    ed_Item.Text = ""
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    lbl_Unidade.Text = ""
                    lbl_Tabela_Preco.Text = ""
                    Cod_Tabela_Preco_Validar = ""
                    txt_Motivo_VlUnitario.Text = ""
                    txtLote.Text = ""
                    lblLote.Text = ""
                    ' The reason for the unit price starts hidden for each new item.
                    txt_Motivo_VlUnitario.Visible = False
                    lab_Motivo_VlUnitario.Visible = False
                    Formata_Campos()

                    ' The lot fields follow the company's lot control.
                    txtLote.Enabled = usaControleLote
                    btnLote.Enabled = usaControleLote

                    ' Packaging type fields are editable only when the company uses them.
                    txt_Tipo_Embalagem.Enabled = (Usa_Tipo_Embalagem = 1)
                    lbl_Tipo_Embalagem.Enabled = (Usa_Tipo_Embalagem = 1)
                    btn_Tipo_Embalagem.Enabled = (Usa_Tipo_Embalagem = 1)

                    ' Clears every error icon on frm_Principal's shared ErrorProvider, not only
                    ' those on the item fields.
                    frm_Principal.ErrorProvider.Clear()

            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the material search for the item: the plain one, or the one that records the chosen
    ''' materials as items when the quotation settings say so.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name

            If X_Gravar_Item_Orcamento_Pesquisa = False Then
                Centra_Pesquisa(My.Forms.frm_PesqMateriais, "frm_Materiais", False, False)
            Else
                Centra_Pesquisa(My.Forms.frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Opens the search of works for the item (the search screen fills txt_obra_item).</summary>
    Private Sub btn_obra_item_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_obra_item.Click
        Try
            ' frm_Nome gets the form name plus _Obras_Item, rather than the plain name used by the
            ' other searches here.
            frm_Nome = Me.Name & "_Obras_Item"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The stock check of the item, as the quotation items screen makes it: with stock validation
    ''' on, a lot without enough stock first spreads the quantity over other lots that have it
    ''' (saving one line per lot and refusing the typed one), else asks or refuses by the nature and
    ''' the situation. Lines saved by that spreading are not checked again.
    ''' </summary>
    Private Function ValidarEstoque(ByVal gravacaoAutomaticaLote As Boolean) As Boolean

        ' The item passes without a check when stock validation for quotes is off, or when the
        ' line is one that the lot spreading below is saving.
        If X_Valida_Estoque_Orcamento = False Then Return True
        If gravacaoAutomaticaLote Then Return True

        ' A non-numeric lot, product or quantity counts as 0, and a lot of 0 is passed to the
        ' stock query as it is.
        Dim codigoLote As Integer = If(IsNumeric(txtLote.Text), CInt(txtLote.Text), 0)
        Dim codigoProduto As Integer = If(IsNumeric(txt_Produto.Text), CInt(txt_Produto.Text), 0)
        Dim quantidadeSolicitada As Decimal = If(IsNumeric(txt_NrQuantidade.Text), CDec(txt_NrQuantidade.Text), 0D)

        Dim estoque As Decimal = _estoqueServico.ObterEstoqueDisponivel(codigoProduto, codigoLote)

        ' The nature is looked up only for a numeric Cod_CME; otherwise it stays Nothing, and the
        ' stock test below treats it as not moving stock.
        Dim naturezaSelecionada = If(IsNumeric(Cod_CME), _materialRepositorio.ObterNatureza(CInt(Cod_CME)), Nothing)

        ' The AlertaEstoque flag of the quotation's situation is passed on to the no-stock message.
        Dim validaNaturezaCompraEstoque As Boolean = False
        If IsNumeric(txt_Status_Situacao.Text) Then
            Dim situacao = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro.StatusOrdemServico)(Function(x) x.Codigo = CInt(txt_Status_Situacao.Text)).FirstOrDefault()
            validaNaturezaCompraEstoque = situacao IsNot Nothing AndAlso situacao.AlertaEstoque
        End If

        ' Without stock, an item whose nature does not move stock is still accepted.
        If estoque = 0 AndAlso If(naturezaSelecionada?.Estoque, False) = False Then Return True

        ' Example: 10 requested with 4 available in the typed lot. If other valid lots are found,
        ' one line per lot is saved and False is returned, so the typed line is not saved. If none
        ' are found, MensagemInclusaoSemEstoque decides.
        If quantidadeSolicitada > estoque Then
            Dim lotesValidosConsumo = _loteServico.ObterLotesValidosConsumoDistribuidos(codigoLote, codigoProduto, quantidadeSolicitada, False)

            If lotesValidosConsumo.Count > 0 Then
                ' The unit value is captured before the loop because each pass overwrites the item
                ' fields before Gravar_Itens(0, True) saves them; afterwards the fields hold the
                ' last lot's values.
                Dim valorUnitario = txt_VlUnitario.Text
                For Each lote In lotesValidosConsumo
                    txt_Produto.Text = lote.CodigoMaterial
                    txt_NrQuantidade.Text = lote.NumeroEstoque
                    txtLote.Text = lote.CodigoLote
                    txt_VlUnitario.Text = valorUnitario
                    Gravar_Itens(0, True)
                Next
                Return False
            End If

            ' True from the message lets the item through without stock. Otherwise an error is set
            ' on the lot field and the item is refused.
            If _loteServico.MensagemInclusaoSemEstoque(validaNaturezaCompraEstoque, codigoProduto, estoque, quantidadeSolicitada, If(naturezaSelecionada Is Nothing, 0, naturezaSelecionada.Codigo)) Then
                Return True
            End If

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtLote, "Quantidade em lote indisponível!", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        ' The requested quantity is within the available stock.
        Return True

    End Function


End Class
