' Handles part of the order-item entry form: buttons that open helper forms, lookups that check
' the warehouse and project codes against the database, totals summed from the order's items, and
' checks of discounts against payment-method and promotion limits. Database reads use ADODB
' recordsets on the shared CnBanco connection with client-side cursors, then read RecordCount and
' fields. Before a child form opens, globals such as frm_Nome and frm_Chamou are set to this
' form's name, with a suffix for some lookups. After a multiple deletion, a fixed chain of
' recalculations runs in order, from renumbering the items to the header totals.
#Region "Imports"

Imports System.ComponentModel

#End Region

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

#Region "Botões"

    ''' <summary>
    ''' Works only when lbl_ID holds a number, meaning an item is loaded. Opens the additional-data
    ''' form in mode 1, then copies ed_Item into Codigo_Pesquisado and calls Localizar. If ed_Item
    ''' is not numeric, CLng throws and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub btn_Detalhamento_Informacao_Adicional_Click(sender As Object, e As EventArgs) _
        Handles btn_Detalhamento_Informacao_Adicional.Click
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Return
            End If

            Centra_Detalhamento(frm_Pedidos_Itens_Dados_Adicionais, 1)

            Codigo_Pesquisado = CLng(ed_Item.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the cubic/square/linear/weight calculator only if the product in txt_Produto has at
    ''' least one of its four calculation flags set. An unknown product code does nothing and shows
    ''' no message.
    ''' </summary>
    Private Sub btn_Calcular_Metro_Cubico_Quadrado_Click(sender As Object, e As EventArgs) _
        Handles btn_Calcular_Metro_Cubico_Quadrado.Click
        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Return
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Call Application.DoEvents()

            Dim rc_RecordSet As New ADODB.Recordset
            Dim Vc_Select As String = ""

            With rc_RecordSet
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Vc_Select = "SELECT X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_LINEAR, " &
                    "X_CALCULA_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & ")"
                ' With a client-side cursor, RecordCount is an exact row count, so the checks
                ' below can trust it.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_RecordSet, Vc_Select)

                Vc_Select = String.Empty
                If .RecordCount > 0 Then
                    ' VB's Or on these flag values is true if any flag is true. For example, cubic
                    ' false and linear true still opens the calculator. All four false shows the
                    ' warning.
                    If .Fields("X_CALCULA_METRO_CUBICO").Value _
                        Or .Fields("X_CALCULA_METRO_QUADRADO").Value _
                        Or .Fields("X_CALCULA_METRO_LINEAR").Value _
                        Or .Fields("X_CALCULA_QUANTIDADE_PESO").Value Then

                        ' frm_Nome is shared global state and must be set before the calculator
                        ' form is opened.
                        frm_Nome = Me.Name
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        ' Runs only after the calculator call returns, to refresh field
                        ' formatting.
                        Formata_Campos()
                    Else
                        MsgBox("Produto Atual não Configurado para Calcular Metro Cúbico/Quadrado/Linear!",
                                MsgBoxStyle.Exclamation,
                                My.Application.Info.Title)
                    End If
                End If
                .Close()

            End With

            rc_RecordSet = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Almoxarifado"

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' Pressing the key whose code equals Cd_Campo_Pesq opens the warehouse search, the
            ' same as clicking its button.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                Call btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' An empty code shows a required-field error but does not set e.Cancel, so focus can still
    ''' leave. Text equal to txt_DescCampo skips every check. Non-numeric text just clears the label
    ''' and the error.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            If txt_Almoxarifado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Try
            End If

            If txt_Almoxarifado.Text = txt_DescCampo Then
                Exit Try
            End If

            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Call Application.DoEvents()

                Dim rc_RecordSet As New ADODB.Recordset
                Dim Vc_Select As String = ""

                With rc_RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The lookup is limited to the current company and branch and to warehouses
                    ' with X_PERMITE_VENDER = 1. A code that exists but fails any of these counts
                    ' as not found.
                    Vc_Select = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                        "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND " &
                        "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND " &
                        "(X_PERMITE_VENDER = 1)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_RecordSet, Vc_Select)

                    Vc_Select = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.",
                                           ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus in the box until a valid code is entered.
                        e.Cancel = True
                    Else
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        ' An empty message clears any error icon left by an earlier failed check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rc_RecordSet = Nothing
            Else
                lbl_Almoxarifado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The "_Almoxarifado" suffix on frm_Nome tells this search apart from the project
            ' search, which uses "_Obras".
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Exclusão de Itens"
    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Deletion runs through the form's keyboard handling. The key description for
            ' Cd_Excluir is wrapped in braces, the SendKeys syntax for named keys. For example,
            ' DELETE becomes {DELETE}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After the multiple-deletion form returns, the order is rebuilt in sequence. Lot availability
    ''' is reloaded and item codes are renumbered before the grid reloads, so the grid shows the new
    ''' codes. Values are zeroed, then FCP, quantity/subgroup discounts and header totals are
    ''' recalculated. The displayed totals are loaded last, and Novo(2) resets the entry fields.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            CarregarLotesQuantidadeIndisponivel(ed_Pedido.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)
            ' Renumbering is limited to this order's rows by the CD_PEDIDO filter.
            ReordenarCodigoItens("TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {CLng(ed_Pedido.Text)}")
            Carrega_Grid_Itens()
            ZerarValores(False)
            ' CInt throws when the order or client number is outside Integer range. The exception
            ' goes to the Catch and stops the rest of the chain.
            RecalcularFcpItensPedido(CInt(ed_Pedido.Text), CInt(ed_Cliente.Text), False)
            _pedidoServico.RecalcularDescontoQuantidadeSubGrupoItensNota(CInt(ed_Pedido.Text))
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", ed_Pedido.Text, ed_Cliente.Text)
            Carrega_Totais_Itens()
            Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grid"

    ''' <summary>
    ''' Click and SelectionChanged both reload the item details, so one selection change can trigger
    ''' two reloads.
    ''' </summary>
    Private Sub dgv_Pedidos_Click(sender As Object, e As EventArgs) Handles dgv_Pedidos.Click
        If dgv_Pedidos.RowCount > 0 Then
            Pesquisar_Pedidos_Itens()
        End If
    End Sub

    Private Sub dgv_Pedidos_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pedidos.SelectionChanged
        If dgv_Pedidos.RowCount > 0 Then
            Pesquisar_Pedidos_Itens()
        End If
    End Sub

#End Region

#Region "Carrega Totais Itens"

    ''' <summary>
    ''' Sums the tax and value columns for the current order. A non-blank Cd_Item narrows the sum to
    ''' one item; for example, "3" adds AND (CD_ITEM = 3). A blank Cd_Item sums every item.
    ''' </summary>
    Sub Carrega_Valores_Item(ByVal Cd_Item As String)
        Dim rc_RecordSet As New ADODB.Recordset
        Dim Vc_Select As String = ""
        Dim Vc_Filtro_Item As String = ""

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Call Application.DoEvents()

            If Trim(Cd_Item) <> "" Then
                Vc_Filtro_Item = " AND (CD_ITEM = " & CLng(Cd_Item) & ") "
            End If

            With rc_RecordSet
                ' The recordset is newly created, so this check only guards against reuse.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' ISNULL turns missing amounts into 0, so one null item does not blank a sum.
                ' NR_QUANTIDADE is not wrapped. GROUP BY CD_PEDIDO gives at most one row.
                Vc_Select = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(ISNULL(VL_PIS,0)) AS VL_PIS, SUM(ISNULL(VL_COFINS,0)) AS VL_COFINS, " &
                    "SUM(ISNULL(VL_TOTAL,0)) AS VL_PRODUTOS, SUM(ISNULL(VL_BASE_ICMS,0)) AS VL_BASE_ICMS, " &
                    "SUM(ISNULL(VL_BASE_ICMS_SUBST,0)) AS VL_BASE_ICMS_SUBST, SUM(ISNULL(VL_ICMS,0)) AS VL_ICMS, " &
                    "SUM(ISNULL(VL_IPI,0)) AS VL_IPI, SUM(ISNULL(VL_ICMS_SUBST,0))  AS VL_ICMS_SUBST, " &
                    "SUM(ISNULL(VL_DESCONTO_ITEM,0)) AS VL_DESCONTO FROM DBO.SEL_PEDIDOS_ITENS " &
                    "WHERE (CD_PEDIDO = " & CLng(ed_Pedido.Text) & ")" & Vc_Filtro_Item & " GROUP BY CD_PEDIDO"
                ' Opened directly rather than through Abrir_RecordSet, as a read-only cursor.
                .Open(Vc_Select,, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Vc_Select = String.Empty

                ' The one grouped row fills the totals. When no rows match, every total field
                ' keeps its previous value.
                If .RecordCount > 0 Then
                    ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                    ed_TotalVlBase_ICMS.Text = .Fields("Vl_BASE_ICMS").Value
                    ed_TotalVlBase_ICMSSubst.Text = .Fields("Vl_BASE_ICMS_SUBST").Value
                    ed_TotalVl_ICMS.Text = .Fields("VL_ICMS").Value
                    ed_TotalVl_ICMSSubst.Text = .Fields("VL_ICMS_SUBST").Value
                    ed_TotalVl_IPI.Text = .Fields("Vl_IPI").Value
                    ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                    ' Net value is products minus discounts. For example, 1000 − 150 gives 850.
                    ed_VlTotal_Liquido.Text = .Fields("VL_PRODUTOS").Value - .Fields("VL_DESCONTO").Value
                    ed_VlTotal_Desconto.Text = .Fields("VL_DESCONTO").Value
                    ed_TotalVl_PIS.Text = .Fields("VL_PIS").Value
                    ed_TotalVl_Cofins.Text = .Fields("VL_COFINS").Value
                End If
            End With

            rc_RecordSet.Close()
            rc_RecordSet = Nothing

            ' Reformats the total fields just filled with raw numbers.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Ordem de Compra"

#Region "Código do Item"
    Private Sub txt_Cod_Item_OC_GotFocus(sender As Object, e As EventArgs) Handles txt_Cod_Item_Ordem_Compra.GotFocus
        Call ComFocus(Me, txt_Cod_Item_Ordem_Compra, "Código do Item da Ordem de Compra.", 0)
    End Sub

    Private Sub txt_Cod_Item_OC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cod_Item_Ordem_Compra.KeyPress
        ' Characters pass through Letras with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Cod_Item_OC_LostFocus(sender As Object, e As EventArgs) Handles txt_Cod_Item_Ordem_Compra.LostFocus
        Call SemFocus(Me, txt_Cod_Item_Ordem_Compra, 1)
    End Sub
#End Region

#Region "Número do Pedido"
    Private Sub txt_Nr_PedidoCompra_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Pedido_Compra.GotFocus
        Call ComFocus(Me, txt_Nr_Pedido_Compra, "Número do Pedido de Compra.", 0)
    End Sub

    Private Sub txt_Nr_PedidoCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nr_Pedido_Compra.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Nr_PedidoCompra_LostFocus(sender As Object, e As EventArgs) Handles txt_Nr_Pedido_Compra.LostFocus
        Call SemFocus(Me, txt_Nr_Pedido_Compra, 1)
    End Sub
#End Region

#End Region

#Region "Obra"

    Private Sub txt_obra_GotFocus(sender As Object, e As EventArgs) Handles txt_obra.GotFocus
        Call ComFocus(Me, txt_obra, "Código da Obra.", 0)
    End Sub

    Private Sub txt_obra_LostFocus(sender As Object, e As EventArgs) Handles txt_obra.LostFocus
        Call SemFocus(Me, txt_obra, 1)
    End Sub

    Private Sub txt_obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_obra.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                Call btn_obra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_obra.Validating
        Try
            ' Unlike the warehouse box, an empty project code is allowed: it is non-numeric, so
            ' the label is cleared and no error is shown.
            If txt_obra.Text = txt_DescCampo Then
                Exit Try
            End If

            If IsNumeric(txt_obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Call Application.DoEvents()

                Dim rc_RecordSet As New ADODB.Recordset
                Dim Vc_Select As String = ""

                With rc_RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Projects are looked up by code alone, with no company or branch filter.
                    Vc_Select = "SELECT DS_OBRA FROM TBL_OBRAS WHERE CD_OBRA = " & txt_obra.Text & " "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rc_RecordSet, Vc_Select)

                    Vc_Select = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "Nenhum Registro com este Código.",
                                           ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_obra.Text = .Fields("DS_OBRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rc_RecordSet = Nothing
            Else
                lbl_obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_obra_Click(sender As Object, e As EventArgs) Handles btn_obra.Click
        Try
            frm_Nome = Me.Name & "_Obras"
            ' Uses the standard search form with "frm_Obras" as its argument. The "_Obras" suffix
            ' on frm_Nome marks this lookup.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Has no As clause, so it returns an Object holding a Boolean. Checks the percentage in
    ''' txt_PrDesconto against the payment method and salesperson on frm_Pedidos. On failure, both
    ''' discount fields are set to zero and reformatted.
    ''' </summary>
    Public Function Validar_Desconto_Vendedor()

        If Not Verifica_Desconto_Vendedor(frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_Vendedor.Text, txt_PrDesconto, 0) Then
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            Formata_Campos()
            Return False
        Else

            Return True
        End If

    End Function

    ''' <summary>
    ''' Compares the discount percentage with PR_MAXIMO_DESCONTO for the order's payment method. If
    ''' the payment code does not parse, or the lookup is not numeric, the limit becomes 0, which
    ''' means no limit. For example, a limit of 10 and an entry of 12 shows a warning and opens the
    ''' credit-authorization form.
    ''' </summary>
    Public Sub Valida_PrDesconto_Forma_Pagamento()

        Dim Vc_Resposta As String = ""

        Dim Cd_Forma_Pagamento As Long

        If Long.TryParse(Trim(frm_Pedidos.txt_FrPagto.Text), Cd_Forma_Pagamento) Then
            Vc_Resposta = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                             "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                             "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento, "", "")
        End If

        If Not IsNumeric(Vc_Resposta) Then
            ' Assigning 0 to the String gives "0", which CDbl below accepts.
            Vc_Resposta = 0
        End If

        If CDbl(Vc_Resposta) > 0 Then
            ' This method has no Try. If txt_PrDesconto is not numeric, CDbl throws to the caller.
            If CDbl(txt_PrDesconto.Text) > CDbl(Vc_Resposta) Then

                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Vc_Resposta, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' X_Verifica_Configuracao and frm_Chamou are set before the authorization form
                ' opens. They are form and global state.
                Me.X_Verifica_Configuracao = True
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' X_Autorizou_Credito is read right after the authorization call. If it is false,
                ' both discount fields are zeroed.
                If Not X_Autorizou_Credito Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Formata_Campos()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the percentage check, but uses VL_MAXIMO_DESCONTO against txt_VlDesconto. On
    ''' rejection both fields are zeroed and focus goes to the percentage box.
    ''' </summary>
    Public Sub Valida_VlDesconto_Forma_Pagamento()

        Dim Vc_Resposta As String = ""

        Dim Cd_Forma_Pagamento As Long

        If Long.TryParse(Trim(frm_Pedidos.txt_FrPagto.Text), Cd_Forma_Pagamento) Then
            Vc_Resposta = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento, "", "")
        End If

        If Not IsNumeric(Vc_Resposta) Then
            Vc_Resposta = 0
        End If

        If CDbl(Vc_Resposta) > 0 Then
            If CDbl(txt_VlDesconto.Text) > CDbl(Vc_Resposta) Then

                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & Vc_Resposta, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.X_Verifica_Configuracao = True
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Not X_Autorizou_Credito Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Formata_Campos()

                End If
            End If
        End If
    End Sub

    Private Sub txt_VlUnitario_TextChanged(sender As Object, e As EventArgs) Handles txt_VlUnitario.TextChanged
        ' Tracks every edit. ToDecimal falls back to 0 for text that does not parse.
        valorUnitarioSugerido = ToDecimal(txt_VlUnitario.Text, 0D)
    End Sub

    ''' <summary>
    ''' Both arguments are percentages. When the calculated discount is above the maximum, the user
    ''' is warned and txt_VlUnitario goes back to Vl_Unitario_Anterior.
    ''' </summary>
    Private Sub ValidarValorMaximoPromocao(ByVal valorDescontoMaximo As Decimal, ByVal valorDescontoCalculado As Decimal, ByVal localConfiguradoErrado As String)
        If valorDescontoCalculado > valorDescontoMaximo Then
            MsgBox($"O Valor do Desconto Informado para Produto em Promoção é Superior ao Máximo Configurado na {localConfiguradoErrado}!{vbNewLine}" _
              & $"Valor de Venda não pode ser Autorizado de Acordo com as Configurações.{vbNewLine}" _
              & $"% Máximo: {valorDescontoMaximo}{vbNewLine}" _
              & $"% Calculado: {valorDescontoCalculado}" _
              , vbExclamation + vbOKOnly, My.Application.Info.Title)
            txt_VlUnitario.Text = Vl_Unitario_Anterior
        End If
    End Sub

    Private Sub ValidarPromocoes()
        ' Discount percent is (previous − new) / previous × 100. For example, 50 → 45 gives 10. If
        ' the previous price is 0, Decimal division throws, and nothing here catches it.
        Dim valorDesconto As Decimal = CDec((ToDecimal(Vl_Unitario_Anterior, 0D) - ToDecimal(txt_VlUnitario.Text, 0D)) / ToDecimal(Vl_Unitario_Anterior, 0D)) * 100
        ' Formatting as "Standard" rounds to two decimals, and the result is converted back to
        ' Decimal. For example, 12.3456 becomes 12.35.
        valorDesconto = Format(CDbl(valorDesconto), "Standard")
        ' The payment-method promotion limit wins when positive. The general promotion limit is
        ' used only if the first is not positive. If both are zero, no check runs.
        If Pr_Maximo_Desconto_FrPagto_Produto_Promocao > 0 Then
            ValidarValorMaximoPromocao(ToDecimal(Pr_Maximo_Desconto_FrPagto_Produto_Promocao, 0D), valorDesconto, "Forma de Pagamento")
        ElseIf Pr_Maximo_Desconto_Promocao > 0 Then
            ValidarValorMaximoPromocao(ToDecimal(Pr_Maximo_Desconto_Promocao, 0D), valorDesconto, "Promoção")
        End If
    End Sub

End Class
