' Partial form code for a quick-order screen. It sets up the grids, loads a client's credit-limit
' history and open receivables, and refreshes the order's item totals through ADODB recordsets and
' DataSet fills. It also checks an item against subgroup sales rules and checks the item discount
' against the user's limit. Each query step writes a message to frm_Principal.st_Status and calls
' Application.DoEvents before running, so the message repaints first. Most routines send
' exceptions to Trata_Erros with the method name, so callers get no exception.
Imports ADODB
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Numeric columns get right-aligned headers, codes and dates centred, and descriptions
    ''' left-aligned. Column lookups are by name, so a renamed column throws, and every line after
    ''' it is skipped, including the AutoGenerateColumns settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM_REAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Contas_AReceber.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DS_ABREVIACAO_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns("CD_ITEM").Visible = False
            ' These two grids are addressed by position, so reordering their designer columns
            ' changes which header gets aligned.
            dgv_Pedidos.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With auto-generation off, binding a DataSource fills only the columns defined in the
            ' designer, so extra query fields such as VL_SALDO stay hidden.
            dgv_Historico_Alteracoes.AutoGenerateColumns = False
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Detalhamento.AutoGenerateColumns = False
            dgv_UltimaVenda.AutoGenerateColumns = False
            dgv_Pedidos.AutoGenerateColumns = False
            dgv_Pedidos_Itens.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each call builds a new DataSet and BindingSource, so earlier history is replaced rather than
    ''' appended. A non-numeric code returns at once, because the code is pasted straight into the
    ''' WHERE clause.
    ''' </summary>
    Private Sub Carrega_Grid_Limite_Credito(Cod_Cliente As String)
        Try
            If Not IsNumeric(Cod_Cliente) Then Exit Sub

            Dim Ds_Grid As New DataSet
            Dim Bs_Grid As New BindingSource
            Dim SQL_Grid As String = "SELECT DT_CADASTRO, DS_LOGIN, VL_LIMITE_ATUAL, VL_LIMITE_ANTERIOR " &
                                     "FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO " &
                                     "WHERE (CD_ENTIDADE = " & Cod_Cliente & ") " &
                                     "ORDER BY CD_HISTORICO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            ' The table name given here must match the one read back through Tables(...) below, or
            ' the binding fails with a null table.
            Set_Data_Pesquisa(SQL_Grid, Ds_Grid, "SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO", 0)

            Bs_Grid.DataSource = Ds_Grid
            Bs_Grid.DataMember = Ds_Grid.Tables("SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO").TableName
            dgv_Historico_Alteracoes.DataSource = Bs_Grid

            ' Selecting row 0 highlights the oldest entry, because the query sorts by
            ' CD_HISTORICO.
            If dgv_Historico_Alteracoes.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Historico_Alteracoes.Rows(0).Selected = True
            End If

            Loading_Fim(False)
            Dim Mensagem As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The form-level Ds_Contas_AReceber and Bs_Contas_AReceber are reused, so the grid keeps its
    ''' binding object between clients.
    ''' </summary>
    Public Sub Contas_AReceber(Cod_Cliente As String)
        Try
            If Not IsNumeric(Cod_Cliente) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            Dim SQL As String
            SQL = "(CD_LANCAMENTO > 0)"
            ' Only titles with VL_SALDO above zero are kept. The comparison date comes from
            ' Busca_DataHora_Servidor(1), formatted yyyy-MM-dd for CONVERT style 102.
            SQL &= " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ' Company and branch come from the form's Codigo_Empresa and Codigo_Filial values, so
            ' a client's titles from other branches are excluded.
            SQL &= " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            SQL &= " AND (CD_FILIAL = " & Codigo_Filial & ")"
            SQL &= " AND (CD_CLIENTE = " & Cod_Cliente & ")"

            Dim TbPesquisa As Recordset = New ADODB.Recordset

            Loading_Inicia(False)
            ' The shared DataSet is cleared before the fill so rows from the previous client don't
            ' remain.
            Ds_Contas_AReceber.Clear()
            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_PARCELA, DS_ABREVIACAO_CARTEIRA, DT_VENCIMENTO, VL_PARCELA, VL_SALDO, CD_NOTA_FATURAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (" & SQL & ")", Ds_Contas_AReceber, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", 0)

            Bs_Contas_AReceber.DataSource = Ds_Contas_AReceber
            Bs_Contas_AReceber.DataMember = Ds_Contas_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName

            dgv_Contas_AReceber.DataSource = Bs_Contas_AReceber
            Loading_Fim(False)
            Formata_Campos()

            Dim Mensagem As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The totals recordset is opened only once, while its Source is empty. Later calls just
    ''' Requery it, rerunning the SQL built with lbl_Cod.Text as it was at that first open.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()
            Loading_Inicia(False)

            If TbPedidos_Total.Source = "" Then
                Dim SQLTotal As String

                ' State 1 is ADODB's adStateOpen. A recordset with no Source that is still open is
                ' closed before it is reopened.
                If TbPedidos_Total.State = 1 Then TbPedidos_Total.Close()

                ' ISNULL around each SUM makes an order without items return zeros instead of
                ' NULLs. For example, no rows gives NR_QUANTIDADE 0 and VL_PRODUTOS 0.
                SQLTotal = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_PIS),0) AS VL_PIS, ISNULL(SUM(VL_COFINS),0) AS VL_COFINS, ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS, ISNULL(SUM(VL_BASE_ICMS),0) AS VL_BASE_ICMS, ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, ISNULL(SUM(VL_IPI),0) AS VL_IPI, ISNULL(SUM(VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST, ISNULL(SUM(VL_DESCONTO_ITEM),0) AS VL_DESCONTO FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPedidos_Total, SQLTotal)
                SQLTotal = String.Empty
            End If

            TbPedidos_Total.Requery()

            ' The grid and the field formatting are refreshed after the requery, so they read the
            ' new totals.
            Carrega_Grid_Itens()
            Formata_Campos()

            Loading_Fim(False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when either "outras" or freight is above zero. VlOutras is tested first, so
    ''' freight is read only when it is zero or less. Non-numeric text makes CDbl throw, and the
    ''' function then returns the False set at its start.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            Verifica_Frete = False
            If CDbl(txt_VlOutras.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(txt_VlFrete.Text) > 0 Then
                Verifica_Frete = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Returns True, meaning the sale is allowed, when there is no product, no CME or no detail
    ''' rows yet. It also returns True when the CME's X_REGRA_VENDA_SUBGRUPO flag is off. An
    ''' exception caught below makes it return the default False.
    ''' </summary>
    Private Function Verifica_Regra_Venda(Cod_Material As Integer, Cod_CME As Integer) As Boolean
        Try
            If Not IsNumeric(txt_Produto.Text) Then Return True
            If Not IsNumeric(txt_CME.Text) Then Return True
            If dgv_Detalhamento.RowCount = 0 Then Return True

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Natureza usa Regra de Venda."
            Application.DoEvents()

            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
               "X_REGRA_VENDA_SUBGRUPO",
               "TBL_CME",
               "CD_CME = " & Cod_CME, "", "")) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Usa Regra de Venda no SubGrupo."
                Application.DoEvents()

                Dim TbConsulta As Recordset = New ADODB.Recordset
                Dim SQL As String

                With TbConsulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim CodSubGrupo_Compara As String = ""

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo do Material Atual."
                    Application.DoEvents()

                    ' The subgroup of the material being added is looked up once. Each loop pass
                    ' then looks up the subgroup of one material already in the detail grid.
                    Dim CodSubGrupo_Material_Atual As String =
                    Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                    "CD_SUBGRUPO",
                    "TBL_MATERIAIS",
                    "CD_MATERIAL = " & Cod_Material, "", "")

                    For I = 0 To dgv_Detalhamento.RowCount - 1
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo dos Outros Materiais."
                        Application.DoEvents()

                        CodSubGrupo_Compara =
                        Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                        "CD_SUBGRUPO",
                        "TBL_MATERIAIS",
                        "CD_MATERIAL = " & dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value, "", "")

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regras do SubGrupo."
                        Application.DoEvents()

                        ' AND binds tighter than OR, so this matches a rule in either direction.
                        ' For example, with current subgroup 5 and grid subgroup 8, it finds rows
                        ' (ITEM 5, SUBGROUP 8) or (ITEM 8, SUBGROUP 5). Val turns empty lookups
                        ' into 0.
                        SQL = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA WHERE CD_SUBGRUPO_ITEM = " & Val(CodSubGrupo_Material_Atual) & " AND CD_SUBGRUPO = " & Val(CodSubGrupo_Compara) &
                              " OR CD_SUBGRUPO_ITEM = " & Val(CodSubGrupo_Compara) & " AND CD_SUBGRUPO = " & Val(CodSubGrupo_Material_Atual)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConsulta, SQL)
                        SQL = String.Empty

                        ' RecordCount is valid here because the recordset was set to a client-side
                        ' cursor above. The first matching pair stops the loop, shows the warning
                        ' and rejects the item.
                        If .RecordCount > 0 Then
                            MsgBox("O Material Atual não pode ser Vendido/Transportado de Acordo com a Regra de Venda do SubGrupo do Material.", vbExclamation, My.Application.Info.Title)
                            .Close()
                            TbConsulta = Nothing
                            Return False
                        Else
                            ' The recordset is closed on each pass so Abrir_RecordSet can reopen
                            ' the same object with the next query.
                            .Close()
                        End If
                    Next

                    TbConsulta = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' There is no Try here, so a non-numeric discount field makes CDbl throw to the caller.
    ''' </summary>
    Public Sub Validar_Desconto_Maximo_Saidas_Usuario()
        ' The user-limit check is skipped only when special-condition permission is on and the
        ' special discount is positive and not exceeded. For example, special 10 and item 8 skips
        ' the check, while item 12 is checked. OrElse keeps a blank label from reaching CDbl.
        If Not X_Permitir_Desconto_Condicao_Especial_Superior_Usuario OrElse
           Trim(lbl_Desconto_especial.Text) = "" OrElse Not (CDbl(lbl_Desconto_especial.Text) > 0 And CDbl(txt_PrDesconto_Produto.Text) <= CDbl(lbl_Desconto_especial.Text)) Then

            ' A user maximum of 0 disables the check. With maximum 5, a discount of 5 passes and 6
            ' asks for authorisation.
            If CDbl(Pr_Maximo_Desconto_Usuario) > 0 AndAlso CDbl(txt_PrDesconto_Produto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                If MsgBox($"DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!{vbNewLine}{vbNewLine}DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    ' frm_Chamou is set before frm_Autoriza_Credito opens, and X_Autorizou_Credito
                    ' is read after it returns. The authorisation form communicates only through
                    ' these shared values.
                    frm_Chamou = Me.Name & "_Desconto_Maximo"

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Produto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        ' Authorisation clears any earlier error icon on the discount field.
                        ' Refusal, or answering No, leaves the error message on the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Produto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        End If
    End Sub
End Class
