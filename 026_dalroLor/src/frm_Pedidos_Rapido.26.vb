' Event handlers for a quick order entry form: customer, loading date, branch, freight and carrier
' fields, plus the printing, installment detail, production order, fractioning and batch printing
' buttons. Most code fields follow one path. Validating sends numeric text to a SQL query on the
' shared connection CnBanco, opens a client-side recordset through Abrir_RecordSet, fills the
' description label and sets or clears the error icon via Provider_Erro, and cancels the focus
' change when no row matches. Non-numeric customer text instead opens a search form, with the
' shared frm_Nome naming the field that should receive the pick. Once a customer is resolved, its
' defaults, settings, last-sale grid and pricing flag are loaded before Gravar(0) runs.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports AutoMapper
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.FormBase

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "[ CLIENTE ]"
    ''' <summary>
    ''' Has three outcomes. Empty text flags an error without cancelling, so focus can still leave.
    ''' Text equal to txt_DescCampo is not looked up again. Any other text is queried when numeric,
    ''' or sent to the customer search form when not.
    ''' </summary>
    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try

            ' ExibirEnderecoEntrega sees the empty field and hides the delivery address controls
            ' before the error icon is set.
            If txt_Cliente.Text = "" Then
                ExibirEnderecoEntrega()
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""
            ElseIf txt_Cliente.Text <> txt_DescCampo Then

                ' The notes box is cleared before any lookup of a changed customer value, so notes
                ' shown earlier do not stay beside a different customer.
                If Trim(Me.txt_OBS.Text) <> "" Then
                    Me.txt_OBS.Text = ""
                End If

                ' Numeric text may be either an entity code or an unformatted CPF/CNPJ, and the
                ' WHERE clause matches both. Typing 123 finds CD_ENTIDADE 123 or a row whose
                ' NR_CPFCNPJ_SEM_FORMATO is '123'.
                If (IsNumeric(txt_Cliente.Text)) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."

                    ' Lets the status bar repaint the wait message before the query blocks the UI
                    ' thread.
                    Application.DoEvents()

                    Dim TbEN As New ADODB.Recordset
                    With TbEN
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is used because ADO reports an accurate RecordCount
                        ' with it, and the zero-row test below depends on that count.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim SQL_WHERE As String

                    ' Only active rows flagged as clients qualify. The branch filter text returned
                    ' by Get_Filtro_Entidade_Filial is appended directly after the closing
                    ' parenthesis.
                    SQL_WHERE = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & Me.txt_Cliente.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & Me.txt_Cliente.Text & "')" & Get_Filtro_Entidade_Filial(Me)

                    ' When the logged-in user is also a seller, the condition is narrowed further
                    ' by the vendor fragment from Verifica_Vendedores_Entidade.
                    If Codigo_Usuario_Vendedor > 0 Then
                        SQL_WHERE = SQL_WHERE & Verifica_Vendedores_Entidade()
                    End If

                    Dim StrSQL As String
                    StrSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM " _
                        & "DBO.SEL_CLIENTES " _
                        & "WHERE " & SQL_WHERE

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEN, StrSQL)

                    StrSQL = ""

                    ' With no match, e.Cancel keeps focus in the customer field until a valid
                    ' value is entered.
                    If TbEN.RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Replaces whatever was typed with the canonical entity code. A 14-digit
                        ' CNPJ such as 12345678000199 would overflow the CInt calls further down,
                        ' while the stored code does not.
                        txt_Cliente.Text = TbEN.Fields("CD_ENTIDADE").Value

                        ' The first label line ends with "/UF". The search-form paths below read
                        ' the state from the last two characters of this text.
                        lbl_Cliente.Text = TbEN.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TbEN.Fields("NR_CPFCNPJ").Value & _
                            "  INSC. ESTADUAL: " & TbEN.Fields("NR_IE").Value & "  -  " & _
                            TbEN.Fields("DS_CIDADE").Value & "/" & TbEN.Fields("DS_UF").Value

                        ' Appends the customer's credit limit on a second line, with every run of
                        ' three spaces removed from the returned text.
                        lbl_Cliente.Text = lbl_Cliente.Text & vbNewLine & _
                            Replace(Get_Limite_Credito_Extenso(txt_Cliente.Text), Space(3), "")

                        ' Keeps the customer's state in a shared field for use by other code after
                        ' validation.
                        Ds_UF_Entidade = TbEN.Fields("DS_UF").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                        ' The recent-sale check runs only when X_Bloquear_Lcto_Dias_Venda_Vencido
                        ' is False. It receives the day window held in
                        ' Nr_Dias_Verificar_Ultima_Venda.
                        If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                            Call Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If

                        Call Get_Dados_Padrao_Cliente()

                        Call Get_Configuracoes_Pedidos_Local()

                        Call Carrega_Grid_Ultima_Venda(txt_Cliente.Text)

                        X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(TbEN.Fields("CD_ENTIDADE").Value)

                        ' Runs only after the defaults, settings, last-sale grid and cost-pricing
                        ' flag for this customer are loaded, so Gravar(0) sees those values.
                        Call Gravar(0)

                        If X_Exibir_Adiantamento_Cliente = True Then
                            Call Verifica_Valor_Adiantamento(CInt(txt_Cliente.Text))
                        End If

                    End If

                    ' The recordset is closed and released whether or not a row was found.
                    TbEN.Close()
                    TbEN = Nothing

                ElseIf txt_Cliente.Text <> "" Then

                    ' The "_Cliente" suffix on frm_Nome tells the search form which field of this
                    ' form to fill. The freight lookup uses "_Frete" instead.
                    frm_Nome = Me.Name & "_Cliente"

                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                    ' If the search closes without a selection, the field still holds the
                    ' non-numeric text, so both the field and the label are cleared.
                    If IsNumeric(Me.txt_Cliente.Text) = False Then
                        Me.txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else

                        Ds_UF_Entidade = Strings.Right(lbl_Cliente.Text, 2)

                        lbl_Cliente.Text = lbl_Cliente.Text & vbNewLine & _
                            Replace(Get_Limite_Credito_Extenso(txt_Cliente.Text), Space(3), "")

                        If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                            Call Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If

                        Call Get_Dados_Padrao_Cliente()

                        Call Get_Configuracoes_Pedidos_Local()

                        Call Carrega_Grid_Ultima_Venda(txt_Cliente.Text)

                        X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(txt_Cliente.Text)

                        Call Gravar(0)

                        If X_Exibir_Adiantamento_Cliente = True Then
                            Call Verifica_Valor_Adiantamento(CInt(txt_Cliente.Text))
                        End If

                    End If

                Else
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                Call ExibirEnderecoEntrega()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When the field is empty, the address controls are hidden and the main panel shrinks to a
    ''' height of 100. Otherwise a shared helper shows them, and CInt needs the field to hold an
    ''' integer code at that point.
    ''' </summary>
    Private Sub ExibirEnderecoEntrega()
        If txt_Cliente.Text <> "" Then
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega,
                                                               btnEnderecoEntrega, pnl_Principal,
                                                               CInt(txt_Cliente.Text), True, Label23)
        Else
            txtEnderecoEntrega.Visible = False
            btnEnderecoEntrega.Visible = False
            lblEnderecoEntrega.Visible = False
            Label23.Visible = False
            pnl_Principal.Height = 100
        End If
    End Sub

    ''' <summary>
    ''' Repeats the post-selection steps of the search path in the Validating handler. This handler
    ''' also refreshes the delivery address between loading defaults and settings, but it does not
    ''' check for an advance payment.
    ''' </summary>
    Private Sub btn_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try

            frm_Nome = Me.Name & "_Cliente"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            If (IsNumeric(txt_Cliente.Text)) Then

                ' Relies on the search form leaving the label ending in the customer's two-letter
                ' state, before the credit line is appended.
                Ds_UF_Entidade = Strings.Right(lbl_Cliente.Text, 2)

                lbl_Cliente.Text = lbl_Cliente.Text & vbNewLine & _
                            Replace(Get_Limite_Credito_Extenso(txt_Cliente.Text), Space(3), "")

                If X_Bloquear_Lcto_Dias_Venda_Vencido = False Then
                    Call Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                End If

                Call Get_Dados_Padrao_Cliente()

                ExibirEnderecoEntrega()

                Call Get_Configuracoes_Pedidos_Local()

                Call Carrega_Grid_Ultima_Venda(txt_Cliente.Text)

                X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(txt_Cliente.Text)

                Call Gravar(0)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "[ Data de Carregamento  ]"
    Private Sub txt_DtCarregamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtCarregamento.GotFocus
        Call ComFocus(Me, Me.txt_DtCarregamento, "Data de Carregamento.", 0)
    End Sub
    Private Sub txt_DtCarregamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtCarregamento.LostFocus
        Call SemFocus(Me, Me.txt_DtCarregamento, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is passed through Numeros by its character code, and the returned code
    ''' replaces the key that reaches the box.
    ''' </summary>
    Private Sub txt_DtCarregamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCarregamento.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is accepted. A non-blank one goes to Format_Data, which receives the box
    ''' itself, and when it returns False focus stays in the field.
    ''' </summary>
    Private Sub txt_DtCarregamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtCarregamento.Validating
        Try

            If Trim(txt_DtCarregamento.Text) <> "" Then

                If Not (Format_Data(txt_DtCarregamento, txt_DtCarregamento.Text)) Then
                    e.Cancel = True
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "[ IMPRESSÃO ]"
    Private Sub btn_ImprimirPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImprimirPedido.Click
        Try
            ' The argument picks the report: 1 from the order print button, 2 from the romaneio
            ' button.
            Call Relatorio(1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirRomaneio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImprimirRomaneio.Click
        Try
            Call Relatorio(2)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " [ Detalhamento Parcelas ] "

    ''' <summary>
    ''' Handles both the installment detail button and the multiple payment methods button. The
    ''' order must have a code before the payment screen opens.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click, btnFormasMultiplaPagamento.Click
        Try

            ' Set_Registro_Bloqueado is asked about TbPedidos, and a True result ends the handler
            ' before anything is saved or opened.
            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) = True Then Exit Sub

            ' An order without a numeric code is saved first. If saving still leaves no code,
            ' nothing opens.
            If IsNumeric(Me.lbl_Cod.Text) = False Then

                Call Gravar(0)

                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Records this form as the caller in the shared frm_Chamou before the payment screen
            ' opens.
            frm_Chamou = Me.Name

            ' The payment view model is built for an order origin and takes the company, branch,
            ' order code, user and repository instance.
            Dim tvm = New PagamentosViewModel(OrigemPagamento.Pedido, Codigo_Empresa, Codigo_Filial, Me.lbl_Cod.Text, Codigo_Usuario, RepositorioBaseEmpresarial.ObterInstancia, True)

            IntegracaoWindowsForms.ChamarTela(frm_Principal.boot, tvm, "Integração ecommerce")

            ' After the payment screen call returns, the order is reloaded through Localizar using
            ' txt_Codigo, so the form shows data changed there.
            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "[ FILIAL ]"
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, Me.ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, Me.ed_Filial, 1)
    End Sub
    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the customer validation pattern, but the query is limited to branches of the current
    ''' Codigo_Empresa. Non-numeric text clears the label and flags the field without cancelling.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try

            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf ed_Filial.Text <> txt_DescCampo Then

                If (IsNumeric(ed_Filial.Text)) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                    Application.DoEvents()

                    Dim TbFil As New ADODB.Recordset
                    With TbFil
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim StrSQL As String
                    StrSQL = "SELECT DS_FILIAL " & _
                        "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                        "WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFil, StrSQL)

                    StrSQL = ""

                    If TbFil.RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Filial.Text = TbFil.Fields("DS_FILIAL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    TbFil.Close()
                    TbFil = Nothing

                Else

                    lbl_Filial.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the customer and freight lookups, frm_Nome gets the bare form name with no field
    ''' suffix.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Detalhamento Ordem de Produção ]"

    Private Sub btn_Detalhamento_OrdemDeProducao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_OrdemDeProducao.Click
        ' Acts only on a saved order, meaning one whose code label is numeric. Otherwise the click
        ' does nothing.
        If IsNumeric(Me.lbl_Cod.Text) Then

            ' With lot management and lot control both enabled, the lot-based production screen
            ' opens with frm_Chamou set to "PedidosRapido". Otherwise the production order is
            ' generated directly between the loading indicator calls.
            If X_Utiliza_Gerenciamento_Lotes And X_Controle_por_Lote Then
                frm_Chamou = "PedidosRapido"
                Call Centra_Pesquisa_Sem_Maximizar(frm_Ordem_Producao_Controle_Lotes)
            Else
                Call Loading_Inicia(False)
                Call Gera_Ordem_Producao()
                Call Loading_Fim(False)
            End If

        End If

    End Sub
#End Region

    Private Sub btn_Fracionamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fracionamento.Click
        ' Opens the fractioning form as an MDI child of the main form.
        Call CentraMDIFilho(frm_Principal, frm_Fracionamento, 0)
    End Sub

#Region "[ FRETE ]"
    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try

            ' Pressing the key configured in Cd_Campo_Pesq opens the freight search, just as
            ' clicking its button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same validation pattern as the branch field. The freight query filters on
    ''' CD_FRETE only, with no company or branch condition.
    ''' </summary>
    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try

            If txt_Frete.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
            ElseIf txt_Frete.Text <> txt_DescCampo Then

                If (IsNumeric(txt_Frete.Text)) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."

                    Application.DoEvents()

                    Dim TbFr As New ADODB.Recordset
                    With TbFr
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim StrSQL As String
                    StrSQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFr, StrSQL)

                    StrSQL = ""

                    If TbFr.RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Frete.Text = TbFr.Fields("DS_FRETE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    TbFr.Close()
                    TbFr = Nothing

                Else
                    lbl_Frete.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            frm_Nome = Me.Name & "_Frete"

            ' Uses the generic search form with an empty second argument. The "_Frete" suffix on
            ' frm_Nome routes the selection back to the freight field.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Impressao em lote ]"

    Private Sub btn_ImpressaoColetiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImpressaoColetiva.Click
        ' Opens the batch order printing form as an MDI child of the main form.
        Call CentraMDIFilho(frm_Principal, frm_Pedidos_Impressao_Coletiva, 0)
    End Sub

#End Region

#Region " [ TRANSPORTADORA  ] "
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, Me.txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, Me.txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try

            ' Pressing the key configured in Cd_Campo_Pesq runs the carrier search button handler,
            ' passing on the key event arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Transportador_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
