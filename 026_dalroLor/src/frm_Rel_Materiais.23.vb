' Event handlers for a materials report form that turn typed codes into checked filter values. The
' technical sheet product, consumption product, management account and order boxes share one
' pattern. GotFocus and LostFocus call ComFocus and SemFocus, the search key in KeyDown calls the
' matching button handler, and KeyPress passes each keystroke through Letras or Numeros.
' Validating queries the shared connection ConexaoBd.CnBanco and either fills the description
' label or shows an ErrorProvider icon and cancels the focus change. Search forms open through
' Centra_Pesquisa after the shared Variaveis.frm_Nome is set. The date filter combo toggles the
' days-without-movement panel and rebuilds the tab order, and verificarOrigem turns the checked
' origin captions into a SQL condition.
Imports ADODB
Imports System.Text
Imports nMivorio.TabOrder
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed material code to its description before focus may leave the box. A code
    ''' that is found fills lbl_ProdutoFichaTecnica and clears the error icon. A code that is not
    ''' found shows the icon and sets e.Cancel, which holds focus in the box. Non-numeric text opens
    ''' the materials search instead, and an empty box only clears the label and icon.
    ''' </summary>
    Private Sub txt_ProdutoFichaTecnica_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ProdutoFichaTecnica.Validating
        Try
            ' Text equal to the shared Variaveis.txt_DescCampo value skips validation entirely,
            ' leaving the label and error icon as they are.
            If txt_ProdutoFichaTecnica.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only text that IsNumeric accepts reaches the SQL below, where it is concatenated
            ' unquoted as a number; anything else takes the search path.
            If IsNumeric(txt_ProdutoFichaTecnica.Text) Then
                '  Esta Rotina tem por Objetivo Validar o Campo
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material Ficha Técnica."
                ' DoEvents lets the status bar repaint the wait message before the blocking query
                ' runs.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real number of rows, which
                    ' the not-found test below relies on; a server-side forward-only cursor can
                    ' report -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When services are not stock-controlled, X_SERVICO = 0 drops service items so
                ' only physical materials validate; otherwise services are accepted too. Both
                ' queries accept only active materials. The branch clause keeps materials with no
                ' branch list, or whose list holds the current branch between semicolons. For
                ' example, a list ;3;7; matches LIKE '%;7;%' when Codigo_Filial is 7, and the
                ' delimiters stop branch 7 from matching a list that holds only ;77;.
                If X_Controlar_Estoque_Servicos = False Then
                    Sql = "SELECT DS_MATERIAL " &
                    "FROM DBO.SEL_MATERIAIS " &
                    "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & CStr(txt_ProdutoFichaTecnica.Text) & ") AND " &
                            "(X_ATIVO = 1) AND " &
                            "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                Else
                    Sql = "SELECT DS_MATERIAL " &
                    "FROM DBO.SEL_MATERIAIS " &
                    "WHERE (CD_MATERIAL = " & CStr(txt_ProdutoFichaTecnica.Text) & ") AND " &
                            "(X_ATIVO = 1) AND " &
                            "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, CLng(0), Rst, Sql)
                Sql = String.Empty

                With Rst
                    ' Zero rows means no active material with that code is visible to this branch
                    ' under the current service rule.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoFichaTecnica, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Quando  Validação Cancela não Deixa o Click do Botão de Pesquisa Funcionar
                        e.Cancel = True
                    Else
                        ' Only the first row is read, and the label takes the DS_MATERIAL value
                        ' directly.
                        lbl_ProdutoFichaTecnica.Text = .Fields("DS_MATERIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoFichaTecnica, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                ' Non-numeric, non-empty text is treated as a search request. frm_Nome is set to
                ' the first 17 characters of the form name before the materials search opens,
                ' while the button handler sets a longer value with _Produto_Ficha appended.
                If txt_ProdutoFichaTecnica.Text <> "" Then
                    Variaveis.frm_Nome = Mid(Me.Name, 1, 17)
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    ' Once Centra_Pesquisa returns, text that is still non-numeric is discarded
                    ' together with the label and error icon, so free text is not left in the box.
                    If Not IsNumeric(txt_ProdutoFichaTecnica.Text) Then
                        txt_ProdutoFichaTecnica.Text = ""
                        lbl_ProdutoFichaTecnica.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoFichaTecnica, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty box counts as valid: only the label and error icon are cleared, and
                    ' e.Cancel stays unset.
                    lbl_ProdutoFichaTecnica.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoFichaTecnica, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            ' Errors from the query or from field conversions are reported through Trata_Erros
            ' with this handler's name. e.Cancel is not set here, so focus can still move.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each lookup field pairs ComFocus on GotFocus with SemFocus on LostFocus and passes a hint
    ''' text specific to that field.
    ''' </summary>
    Private Sub txt_ProdutoFichaTecnica_GotFocus(sender As Object, e As System.EventArgs) Handles txt_ProdutoFichaTecnica.GotFocus
        Call ComFocus(Me, txt_ProdutoFichaTecnica, "Código do Produto Ficha Técnica.", 0)
    End Sub

    Private Sub txt_ProdutoFichaTecnica_LostFocus(sender As Object, e As System.EventArgs) Handles txt_ProdutoFichaTecnica.LostFocus
        Call SemFocus(Me, txt_ProdutoFichaTecnica, 1)
    End Sub

    ''' <summary>
    ''' The configured search key Cd_Campo_Pesq opens the same search as the button by calling its
    ''' handler directly, with the KeyEventArgs passed on as the EventArgs.
    ''' </summary>
    Private Sub txt_ProdutoFichaTecnica_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_ProdutoFichaTecnica.KeyDown
        Try
            ' Se Pressionada a Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then btn_ProdutoFichaTecnica_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ProdutoFichaTecnica_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ProdutoFichaTecnica.KeyPress
        ' The keystroke is replaced by the character that Letras returns for it, so the box
        ' receives that character rather than the one typed.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub btn_ProdutoFichaTecnica_Click(sender As Object, e As System.EventArgs) Handles btn_ProdutoFichaTecnica.Click
        Try
            ' The suffix _Produto_Ficha on the shared frm_Nome tells this lookup apart from the
            ' consumption product lookup, which opens the same frm_PesqMateriais with
            ' _ProdutoConsumo appended.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 17) & "_Produto_Ficha"
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the status filter re-runs txt_Produto_Validating with a fresh CancelEventArgs. Any
    ''' Cancel value it sets is not read afterwards, so a failed lookup triggered from here holds no
    ''' focus.
    ''' </summary>
    Private Sub cmb_Status_Produto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Status_Produto.SelectedIndexChanged
        Dim eventoValidacao As New System.ComponentModel.CancelEventArgs
        Call txt_Produto_Validating(Me, eventoValidacao)
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' Se Pressionada a Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Gerencial_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        ' The character is converted to its integer code for Numeros, and the returned code is
        ' turned back into a character that replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the management account by code within the current company, Codigo_Empresa. Unlike
    ''' the product lookups, non-numeric text does not open the search here.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                '  Esta Rotina tem por Objetivo Validar o Campo Conta Gerencial.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Both the account code and Codigo_Empresa are concatenated as unquoted numbers;
                ' the IsNumeric check above keeps non-numeric text out of the query.
                Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text &
                      " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, CLng(0), Rst, Sql)
                Sql = String.Empty

                With Rst

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Quando  Validação Cancela não Deixa o Click do Botão de Pesquisa Funcionar
                        e.Cancel = True
                    Else

                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing
                Exit Sub
            Else
                ' Non-numeric or empty text only clears the label; an error icon left by an
                ' earlier failed lookup stays in place.
                lbl_Conta_Gerencial.Text = String.Empty
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            Variaveis.frm_Nome = Mid(Me.Name, 1, 17)
            ' The account search opens with an empty second argument, unlike the materials
            ' searches, which pass frm_Materiais.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ProdutoConsumo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_ProdutoConsumo.GotFocus
        Call ComFocus(Me, txt_ProdutoConsumo, "Código do Produto.", 0)
    End Sub

    Private Sub txt_ProdutoConsumo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_ProdutoConsumo.LostFocus
        Call SemFocus(Me, txt_ProdutoConsumo, 1)
    End Sub

    Private Sub txt_ProdutoConsumo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_ProdutoConsumo.KeyDown
        Try
            ' Se Pressionada a Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then btn_ProdutoConsumo_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ProdutoConsumo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ProdutoConsumo.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    ''' <summary>
    ''' Same lookup as the technical sheet product, with two differences. There is no txt_DescCampo
    ''' shortcut, and the active-flag condition comes from cmb_Status_Produto instead of being fixed
    ''' to active.
    ''' </summary>
    Private Sub txt_ProdutoConsumo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ProdutoConsumo.Validating
        Try
            If IsNumeric(txt_ProdutoConsumo.Text) Then
                '  Esta Rotina tem por Objetivo Validar o Campo
                Dim sqlFilterStatus As String = String.Empty

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' SelectedIndex 0 keeps active materials and 1 keeps inactive ones. Any other
                ' value, including -1 when nothing is selected, adds no status condition. For
                ' example, index 1 ends the WHERE clause with AND (X_ATIVO = 0).
                Select Case Me.cmb_Status_Produto.SelectedIndex
                    Case 0 'Ativos
                        sqlFilterStatus = " AND (X_ATIVO = 1) "
                    Case 1 'Inativos
                        sqlFilterStatus = " AND (X_ATIVO = 0) "
                    Case Else ' Todos
                        sqlFilterStatus = " "
                End Select

                ' The service rule matches the technical sheet lookup. The status fragment is
                ' appended last because it carries its own leading AND.
                If X_Controlar_Estoque_Servicos = False Then
                    Sql = "SELECT " &
                    "DS_MATERIAL " &
                    "FROM DBO.SEL_MATERIAIS " &
                    "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & CStr(txt_ProdutoConsumo.Text) & ") AND " &
                           "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%') " & sqlFilterStatus
                Else
                    Sql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & CStr(txt_ProdutoConsumo.Text) & ") AND " &
                            "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%') " & sqlFilterStatus
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, CLng(0), Rst, Sql)
                Sql = String.Empty

                With Rst
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoConsumo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Quando  Validação Cancela não Deixa o Click do Botão de Pesquisa Funcionar
                        e.Cancel = True
                    Else
                        lbl_ProdutoConsumo.Text = .Fields("DS_MATERIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoConsumo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                If txt_ProdutoConsumo.Text <> "" Then
                    Variaveis.frm_Nome = Mid(Me.Name, 1, 17)
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    If Not IsNumeric(txt_ProdutoConsumo.Text) Then
                        txt_ProdutoConsumo.Text = ""
                        lbl_ProdutoConsumo.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoConsumo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_ProdutoConsumo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_ProdutoConsumo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ProdutoConsumo_Click(sender As Object, e As System.EventArgs) Handles btn_ProdutoConsumo.Click
        Try
            ' frm_Nome gets the suffix _ProdutoConsumo so this use of the shared materials search
            ' differs from the technical sheet one.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 17) & "_ProdutoConsumo"
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pedido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pedido.GotFocus
        Call ComFocus(Me, txt_Pedido, "Código do Pedido.", 1)
    End Sub

    Private Sub txt_Pedido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pedido.LostFocus
        Call SemFocus(Me, txt_Pedido, 1)
    End Sub

    Private Sub txt_Pedido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pedido.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Pedido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Pedido.KeyDown
        Try
            ' Se Pressionada a Tecla de Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then btn_Pedido_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the order by code and shows its customer name. Non-numeric text only clears the
    ''' label; the order search opens only from the button or the search key.
    ''' </summary>
    Private Sub txt_Pedido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Pedido.Validating
        Try
            If txt_Pedido.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Pedido.Text) Then
                '  Esta Rotina tem por Objetivo Validar o Campo
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedido."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String = ""

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The query returns a constant 0 as CD_ORIGEM, so a found order always stores 0 in
                ' Me.Tag.
                Sql = "SELECT DS_CLIENTE, 0 AS CD_ORIGEM FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & txt_Pedido.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, CLng(0), Rst, Sql)
                Sql = String.Empty

                With Rst
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Quando  Validação Cancela não Deixa o Click do Botão de Pesquisa Funcionar
                        e.Cancel = True
                    Else
                        ' Me.Tag is written only when the order exists, so a failed lookup leaves
                        ' the previous Tag value.
                        Me.Tag = .Fields("CD_ORIGEM").Value

                        lbl_Pedido.Text = .Fields("DS_CLIENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                lbl_Pedido.Text = ""
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pedido_Click(sender As Object, e As System.EventArgs) Handles btn_Pedido.Click
        Try
            ' frm_Nome and frm_Chamou both receive the fixed name frm_Rel_Materiais_Requisicao
            ' rather than a value built from Me.Name.
            Variaveis.frm_Nome = "frm_Rel_Materiais_Requisicao"
            Variaveis.frm_Chamou = Variaveis.frm_Nome

            ' Removing the handler before adding it keeps exactly one pedidoEvent subscription
            ' however often the button is clicked. Without the removal, each click would add
            ' another subscription and one selection would run pedidoEvent several times.
            ' RemoveHandler does nothing when no subscription exists.
            RemoveHandler frm_PesqPedidos.eventPedido, AddressOf pedidoEvent
            AddHandler frm_PesqPedidos.eventPedido, AddressOf pedidoEvent

            Centra_Pesquisa(frm_PesqPedidos, "", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Receives the chosen order from frm_PesqPedidos and writes the code and description straight
    ''' into the controls. Setting Text does not raise Validating, so this path runs no database
    ''' check and leaves Me.Tag unchanged.
    ''' </summary>
    Private Sub pedidoEvent(ByVal cod As String, ByVal desc As String)
        txt_Pedido.Text = cod
        lbl_Pedido.Text = desc
    End Sub

    ''' <summary>
    ''' Choosing Dias sem Movimento enables and shows the days panel and sets the final date from
    ''' Busca_DataHora_Servidor(1). Any other choice hides the panel and takes the final date from
    ''' st_Periodo. In both cases the tab order is rebuilt with DownFirst after the panel's
    ''' visibility changes.
    ''' </summary>
    Private Sub cmb_Data_Filtrar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Data_Filtrar.SelectedIndexChanged
        Try
            ' The match is on the exact caption text, so renaming the combo item would send every
            ' selection to the else branch.
            If cmb_Data_Filtrar.Text.Equals("Dias sem Movimento") Then
                pnl_DiasSemMovimento.Enabled = True
                pnl_DiasSemMovimento.Visible = True
                txt_DtFinal.Text = Busca_DataHora_Servidor(1)
                Me.Schema = TabOrderManager.TabScheme.DownFirst
                Call TOrder.SetTabOrder(Me.Schema)
            Else
                pnl_DiasSemMovimento.Enabled = False
                pnl_DiasSemMovimento.Visible = False
                ' Mid with start 14 and length 24 takes up to 24 characters beginning at position
                ' 14. A shorter text yields whatever remains from that position.
                txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)
                Me.Schema = TabOrderManager.TabScheme.DownFirst
                Call TOrder.SetTabOrder(Me.Schema)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_diasSemMovimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_diasSemMovimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_diasSemMovimento_GotFocus(sender As Object, e As EventArgs) Handles txt_diasSemMovimento.GotFocus
        Call ComFocus(Me, txt_diasSemMovimento, "Número de dias sem movimento.", 1)
    End Sub

    Private Sub txt_diasSemMovimento_LostFocus(sender As Object, e As EventArgs) Handles txt_diasSemMovimento.LostFocus
        Call SemFocus(Me, txt_diasSemMovimento, 1)
    End Sub

    ''' <summary>
    ''' Warns when the entered day count exceeds the days between the initial and final dates. For
    ''' example, with 30 days between the dates, entering 45 warns because 30 &lt; 45, while
    ''' entering 30 passes because the test is strict. e.Cancel is not set, so focus can still leave
    ''' after the warning. Dates that cannot be parsed make CDate throw, and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub txt_diasSemMovimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_diasSemMovimento.Validating
        Try
            If DateDiff(DateInterval.Day, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text)) < ToLong(txt_diasSemMovimento.Text, 0) Then
                MsgBox("A quantidade de dias informado, é maior que a quantidade de dias do intervalo da data. Verifique!", vbExclamation, My.Application.Info.Title)
                Call ComFocus(Me, txt_diasSemMovimento, "Número de dias sem movimento.", 1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Verifica as origens selecionadas no Checklist
    Private Function verificarOrigem()
        ' Maps each checklist caption to its origin code. Lookups use the exact caption, so the
        ' three spaces after Saídas must match the checklist items. Entrada - Contagem and Saídas
        ' - Contagem share code 100, which is why the extra clause at the end is needed to tell
        ' them apart.
        Dim origens As New Dictionary(Of String, Integer)

        Dim IndexOrigem As Integer
        Dim listaIntegerOrigens As New List(Of Integer)
        Dim origemInt As Integer = 0
        Dim str As New System.Text.StringBuilder

        'Populando o dicionário com as origens existentes no sistema
        origens.Add("Entrada - Notas Fiscais de Compra", 1)
        origens.Add("Entrada - Outras Notas", 2)
        origens.Add("Entrada - Ordem de Produção", 4)
        origens.Add("Entrada - Fracionamento", 5)
        origens.Add("Entrada - Contagem", 100)
        origens.Add("Entrada - Requisição", 50)
        origens.Add("Entrada - Transferência", 101)
        origens.Add("Saídas   - Notas de Venda", 41)
        origens.Add("Saídas   - Outras Notas", 43)
        origens.Add("Saídas   - Ordem de Produção", 46)
        origens.Add("Saídas   - Requisição", 42)
        origens.Add("Saídas   - PDV/ECF", 44)
        origens.Add("Saídas   - Fracionamento", 47)
        origens.Add("Saídas   - Contagem", 100)
        origens.Add("Saídas   - Ordem Serviço Matéria Prima", 48)
        origens.Add("Saídas   - Notas de Venda Serviços", 49)
        origens.Add("Saídas   - Transferência", 102)

        'Com o dicionário populado, agora é possível procurar no checklist quais itens foram checados
        'E assim, com o nome do item, conseguir o índice na lista
        'Esse index é utilizado para acessar o dicionário e conseguir o inteiro, que é enviado ao banco

        str.Append($"CD_ORIGEM IN (")

        For IndexOrigem = 0 To Me.ckd_Origem.Items.Count - 1
            If (Me.ckd_Origem.GetItemChecked(IndexOrigem)) Then
                ' TryGetValue writes the code into origemInt, which is the value the IN list uses.
                ' A caption missing from the dictionary leaves origemInt at 0.
                Call listaIntegerOrigens.Add(CInt(origens.TryGetValue(Me.ckd_Origem.Items(IndexOrigem), origemInt)))
                ' Each checked origin appends its code and a comma. For example, checking Notas
                ' Fiscais de Compra and Notas de Venda builds CD_ORIGEM IN (1,41, at this point.
                Call str.Append($"{ origemInt},")
            Else
                Call listaIntegerOrigens.Remove(CInt(origens.TryGetValue(Me.ckd_Origem.Items(IndexOrigem), origemInt)))
            End If
        Next

        Call str.Append(")")
        ' After the closing parenthesis, the trailing comma sits second from the end, so removing
        ' one character at Length - 2 turns (1,41,) into (1,41). With nothing checked, the
        ' character removed is the opening parenthesis instead.
        Call str.Remove(str.Length - 2, 1)

        ' Only indexes 1 and 2 are set: they flag whether the entry count and the exit count
        ' origins are checked.
        Dim contagem(2) As Integer ' { [0] -> Ordem indiferente | [1] -> Apenas Entradas | [2] -> Apenas Saídas }

        ' Verificando se algum checklist foi adicionado
        For IndexOrigem = 0 To Me.ckd_Origem.Items.Count - 1
            If (Me.ckd_Origem.GetItemChecked(IndexOrigem)) Then
                If (Me.ckd_Origem.Items(IndexOrigem) = "Entrada - Contagem") Then
                    ' Index [1] contagem entrada
                    contagem(1) = 1
                ElseIf (Me.ckd_Origem.Items(IndexOrigem) = "Saídas   - Contagem") Then
                    ' Index [2] contagem saida
                    contagem(2) = 1
                End If
            End If
        Next

        ' Caso algum item esteja selecionado filtra de acordo com o valor determinado
        If ((contagem(1) = 1) And (contagem(2) = 1)) Then
            ' Both count origins checked: every row, including those from non-count origins, must
            ' have an entry or exit quantity above zero.
            Call str.Append($" AND (NR_ENTRADA > 0 OR NR_SAIDA > 0)")
        ElseIf (contagem(1) = 1) Then
            ' Only the entry count is checked: rows with code 100 are kept only when NR_ENTRADA >
            ' 0, so exit count rows sharing that code drop out, while other origins pass.
            Call str.Append($" AND (CD_ORIGEM <> 100 OR NR_ENTRADA > 0)")
        ElseIf (contagem(2) = 1) Then
            ' Only the exit count is checked: rows with code 100 are kept only when NR_SAIDA > 0,
            ' which removes entry count rows sharing that code.
            Call str.Append($" AND (CD_ORIGEM <> 100 OR NR_SAIDA > 0)")
        End If

        ' Returns an unparenthesised fragment that starts with CD_ORIGEM IN. For example, checking
        ' Notas Fiscais de Compra and Entrada - Contagem gives CD_ORIGEM IN (1,100) AND (CD_ORIGEM
        ' <> 100 OR NR_ENTRADA > 0).
        Return str.ToString
    End Function

End Class
