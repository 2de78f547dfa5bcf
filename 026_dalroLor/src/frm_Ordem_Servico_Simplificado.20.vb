' Drives the header fields of a simplified service order: customer, equipment, carteira and
' payment form, plus the button that opens the products detail. Each lookup field uses the same
' set of handlers. GotFocus and LostFocus call ComFocus and SemFocus, KeyPress filters typed keys,
' and KeyDown opens a search form when the pressed key equals Cd_Campo_Pesq. Validating either
' queries the database through a client-side ADODB recordset to fill a description label, or marks
' the field through frm_Principal.ErrorProvider. Customer validation also sets MoedaCliente, which
' the products button later passes to frm_Ordem_Servico_Produtos. Unexpected exceptions go to
' Trata_Erros with the current method name attached.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Interface"


#End Region

#Region "Variaveis"


    'Variavel para armazenar as tabelas

    'Regras de carteiras e meios de pagamento

    'Serviços de lançamentos

#End Region

#Region "Controles"

#End Region

#Region "Produtos"

    ''' <summary>
    ''' Before opening the products detail, the order must be saved so it has a numeric code. The
    ''' handler stops early if Set_Registro_Bloqueado reports the record as locked.
    ''' </summary>
    Private Sub btn_Detalhamento_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Produtos.Click
        Try
            'Se estiver bloqueado o registro eu não deixo entrar pois alguem já esta alterando o mesmo.
            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) Then Exit Sub       'Verifica se o registro está bloqueado

            ' A non-numeric lbl_Cod means the order has no code yet, so Gravar(0) is tried first.
            ' If the code is still non-numeric afterwards, nothing was saved and the detail is not
            ' opened.
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub        'Não foi Gravado não entra no detalhamento
            Else
                ' For an existing order, the save prompt appears only when all three hold: the
                ' status is not "7", the X_ALTERAR permission field is True, and btn_Editar is
                ' disabled.
                If ed_Status.Text <> "7" Then                                       'Não esta com o Status Cancelada
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                        End If
                    End If
                End If
            End If

            ' frm_Chamou and FormularioDeOrigem record this form as the caller, and they are set
            ' before the detail form is shown.
            frm_Chamou = Name
            FormularioDeOrigem = Me

            ' The currency loaded during customer validation is handed to the products form, so it
            ' should be set before this point. If no customer was validated, it is an empty Moeda.
            frm_Ordem_Servico_Produtos.MoedaCliente = MoedaCliente

            Centra_Detalhamento(frm_Ordem_Servico_Produtos, 1)     'Produtos

            ' Codigo_Pesquisado is set from lbl_Cod after the detail call returns, so Localizar
            ' reloads this same order.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Localizar()     'Para atualizar o Total de Produtos que já tem cadastrada na tela

        Catch ex As Exception
            ' The handler name is appended to the message so Trata_Erros can report which event
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cliente"

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        ' The last argument is 1 here but 0 in the equipment GotFocus, so the fields do not all
        ' call ComFocus the same way.
        ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The key goes through Letras with True, and the result is written back into e.KeyChar, so
        ' Letras decides what character actually reaches the box.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    ''' <summary>
    ''' The search shortcut reuses btn_Cliente_Click, passing the KeyEventArgs as plain EventArgs.
    ''' </summary>
    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            'Abaixo, rotina para teclas de atalho
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)      'Zoom
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        ' Cd_Moeda stays DBNull unless a customer row is read below. The currency block at the end
        ' then resets MoedaCliente and clears txt_Moeda and lbl_Moeda.
        Dim Cd_Moeda As Object = DBNull.Value

        Try
            ' This early exit also skips the currency block, so MoedaCliente keeps whatever value
            ' it had before.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub                               'Tab ou Enter Sem Modificação
            If IsNumeric(txt_Cliente.Text) = True Then
                ' The status text is set and DoEvents runs so the message is drawn before the
                ' blocking query starts.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Aux As New ADODB.Recordset
                Dim SQL As String
                Dim Sql_Filtro As String

                With Tb_Aux
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount returns the real row count
                    ' tested below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed value may be either an entity code or an unformatted CPF/CNPJ,
                    ' limited to active clients. For example, typing 123 matches CD_ENTIDADE = 123
                    ' or NR_CPFCNPJ_SEM_FORMATO = '123'. The code is compared unquoted, which
                    ' relies on the IsNumeric check above.
                    Sql_Filtro = "(X_CLIENTE = 1)" & _
                                 " AND (X_ATIVO = 1)" &
                                 " AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')"

                    ' The branch filter is appended directly with no connector, so
                    ' Get_Filtro_Entidade_Filial must return either an empty string or text that
                    ' starts with its own AND.
                    Sql_Filtro = Sql_Filtro & Get_Filtro_Entidade_Filial(Me)

                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS, DS_CIDADE, DS_UF, DS_CONTATO, CD_MOEDA" & _
                          " FROM DBO.SEL_CLIENTES" & _
                          " WHERE " & Sql_Filtro
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, SQL)
                    SQL = String.Empty

                    ' With no match, e.Cancel keeps focus in the field until a valid code is
                    ' entered or the text is changed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The typed text is replaced with CD_ENTIDADE. If the user typed a
                        ' CPF/CNPJ, every later step receives the entity code instead.
                        txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                        txt_Cliente_Digitado.Text = .Fields("DS_ENTIDADE").Value

                        ' The label combines name, document, state registration and city/UF. NR_IE
                        ' is coalesced to an empty string in the query.
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        ' A null contact clears txt_Contato, so a contact left over from a
                        ' previous customer does not remain.
                        If IsDBNull(.Fields("DS_CONTATO").Value) = False Then
                            txt_Contato.Text = .Fields("DS_CONTATO").Value
                        Else
                            txt_Contato.Text = ""
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                        'Abaixo, verifica a data de ultima venda, em relação a atual.
                        If IsNumeric(txt_Cliente.Text) Then
                            ' The last-sale check runs only when
                            ' X_Bloquear_Lcto_Dias_Venda_Vencido is False.
                            If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                                Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                            End If
                        End If

                        ' Get_Dados_Padrao_Cliente runs before the credit-limit text is appended
                        ' to lbl_Cliente.
                        Get_Dados_Padrao_Cliente()

                        'Mostro o Limite de Crédito no Label do Cliente
                        lbl_Cliente.Text += Get_Limite_Credito_Extenso(txt_Cliente.Text)

                        ' Pending receivables are searched only when X_Exibir_Pendecia_Financeira
                        ' is True. The filter keeps only this customer's titles with a positive
                        ' balance, ordered by DT_VENCIMENTO.
                        If X_Exibir_Pendecia_Financeira = True Then
                            Get_Pendencias_Cliente(txt_FrPagto.Text,
                                                   "DT_VENCIMENTO",
                                                   "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                                   txt_Cliente.Text,
                                                   "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0",
                                                   True, True,
                                                   txt_Status_Situacao.Text)    'Busca se o cliente possui pendencias financeiras
                        End If

                        ' The currency code is copied out before the recordset is closed, because
                        ' it is used after the With block.
                        Cd_Moeda = .Fields("CD_MOEDA").Value

                    End If
                    .Close()
                End With
                Tb_Aux = Nothing
            Else
                ' Non-numeric, non-empty text opens the entity search. frm_Nome tells the search
                ' form which caller and field to fill.
                If txt_Cliente.Text <> "" Then
                    frm_Nome = Name & "_Cliente"
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                    ' If the search left a non-numeric value, the field and its description are
                    ' cleared and the error mark is removed, with no cancel.
                    If IsNumeric(txt_Cliente.Text) = False Then
                        txt_Cliente.Text = ""
                        txt_Cliente_Digitado.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        If IsNumeric(txt_Cliente.Text) Then
                            If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                                Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                            End If
                        End If

                        ' In this search path Cd_Moeda is never read, so the currency block below
                        ' resets MoedaCliente even when a customer was picked.
                        Get_Dados_Padrao_Cliente()

                        'Mostro o Limite de Crédito no Label do Cliente
                        lbl_Cliente.Text += Get_Limite_Credito_Extenso(txt_Cliente.Text)

                        If X_Exibir_Pendecia_Financeira = True Then
                            Get_Pendencias_Cliente(txt_FrPagto.Text,
                                                   "DT_VENCIMENTO",
                                                   "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                                   txt_Cliente.Text,
                                                   "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0",
                                                   True, True,
                                                   txt_Status_Situacao.Text)    'Busca se o cliente possui pendencias financeiras
                        End If
                    End If
                Else

                    ' An empty field clears the description and contact fields and removes any
                    ' error mark, so leaving the customer blank is accepted here.
                    txt_Cliente_Digitado.Text = ""
                    txt_Contato.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Both conditions must hold to load a currency: a numeric customer and a non-null
            ' CD_MOEDA. CarregarMoeda receives Vl_Cotacao, and its result fills txt_Moeda and
            ' lbl_Moeda. Otherwise a new empty Moeda is used and both fields are cleared.
            If IsNumeric(txt_Cliente.Text) = True AndAlso Not IsDBNull(Cd_Moeda) Then       'Abaixo trata a moeda do cliente
                MoedaCliente = dalroLor.Financeiro.Moedas.Moeda.CarregarMoeda(Cd_Moeda, Vl_Cotacao)
                txt_Moeda.Text = MoedaCliente.Cd_Moeda
                lbl_Moeda.Text = MoedaCliente.Ds_Moeda_Singular

            Else
                MoedaCliente = New dalroLor.Financeiro.Moedas.Moeda()
                txt_Moeda.Text = ""
                lbl_Moeda.Text = ""

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search with an empty second argument, unlike the Validating path, which
    ''' passes "frm_Clientes". It does not change MoedaCliente.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Name & "_Cliente"                                'A pesquisa precisa que se saiba qual form é. View_Pesquisa
            Centra_Pesquisa(frm_PesqEntidades, "", False, False)

            If IsNumeric(txt_Cliente.Text) Then
                If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                    Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                End If
            End If

            ' Default data and the credit-limit text run whether or not the search produced a
            ' numeric code. Only the pending-receivables check below is gated on IsNumeric.
            Get_Dados_Padrao_Cliente()

            'Mostro o Limite de Crédito no Label do Cliente
            lbl_Cliente.Text += Get_Limite_Credito_Extenso(txt_Cliente.Text)

            If IsNumeric(txt_Cliente.Text) = True Then
                '########################################## CONTAS A RECEBER #########################################

                If X_Exibir_Pendecia_Financeira = True Then
                    Get_Pendencias_Cliente(txt_FrPagto.Text,
                                           "DT_VENCIMENTO",
                                           "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                           txt_Cliente.Text,
                                           "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0",
                                           True, True,
                                           txt_Status_Situacao.Text)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Equipamento"

    Private Sub txt_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.GotFocus
        ' The last argument is 0 here, while the other lookup fields pass 1.
        ComFocus(Me, txt_Equipamento, "Código do Equipamento.", 0)
    End Sub

    Private Sub txt_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.LostFocus
        SemFocus(Me, txt_Equipamento, 1)
    End Sub

    Private Sub txt_Equipamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        ' The character is converted to its code, filtered by Numeros, and converted back, so the
        ' text box receives whatever character Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Equipamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Equipamento_Click(sender, e)      'Zoom
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Equipamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Equipamento.Validating
        Try
            ' An unchanged value skips the lookup, so lbl_Equipamento keeps its current text.
            If txt_Equipamento.Text = txt_DescCampo Then Exit Sub                               'Tab ou Enter Sem Modificação
            If IsNumeric(txt_Equipamento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamento."
                System.Windows.Forms.Application.DoEvents()

                Dim Tb_Aux As New ADODB.Recordset
                Dim SQL As String

                With Tb_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The equipment description is read from TBL_MATERIAIS by CD_MATERIAL. The
                    ' unquoted code relies on the IsNumeric check.
                    SQL = "SELECT DS_MATERIAL" & _
                          " FROM DBO.TBL_MATERIAIS" & _
                          " WHERE CD_MATERIAL = " & txt_Equipamento.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, SQL)
                    SQL = String.Empty

                    ' An unknown code cancels validation, so focus stays in the field.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Equipamento.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tb_Aux = Nothing
            Else
                ' Non-numeric or empty text only clears the label and error mark, so equipment is
                ' optional in this form.
                lbl_Equipamento.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Equipamento_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome is set to the bare form name, with no field suffix as the customer and
            ' carteira searches use.
            frm_Nome = Name

            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)      'Zoom
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty carteira is marked as required but e.Cancel is not set, so focus can still leave
    ''' the field.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs)
        Try
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
            Else
                ' This unchanged-value exit comes after the empty check, so an empty carteira is
                ' always flagged even when unchanged.
                If txt_Carteira.Text = txt_DescCampo Then Exit Sub                      'Tab ou Enter Sem Modificação
                If IsNumeric(txt_Carteira.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Tb_Aux As New ADODB.Recordset
                    Dim SQL As String

                    With Tb_Aux
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisCarteira
                        ' builds the query, and its result must include DS_CARTEIRA because that
                        ' column is read below. Otherwise only carteiras with X_SOMENTE_VENDA = 1
                        ' are accepted.
                        If validarFiliaisCarteiraPagamento Then
                            SQL = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                        Else
                            SQL = "SELECT DS_CARTEIRA" & _
                                  " FROM DBO.TBL_FINANCEIRO_CARTEIRA" & _
                                  " WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                                  " AND (X_SOMENTE_VENDA = 1)"
                        End If

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, SQL)
                        SQL = String.Empty

                        ' An unknown code both flags the field and cancels, unlike the empty case
                        ' above.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    Tb_Aux = Nothing
                Else
                    ' Non-numeric text clears the label and shows the required message without
                    ' cancelling.
                    lbl_Carteira.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs)
        Try
            ' The "_Carteira" suffix lets the shared search form know which field to fill.
            frm_Nome = Name & "_Carteira"            'Nome do Formulário Chamado
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)      'Zoom
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs)
        Try
            ' An empty payment form is flagged but not cancelled, and lbl_FrPagto is left
            ' unchanged.
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If txt_FrPagto.Text = txt_DescCampo Then Exit Sub                      'Tab ou Enter Sem Modificação

                ' ValidarRegrasFormaPagamento fills the description and discount fields. The next
                ' two lines then set both discount fields to 0 before
                ' Get_Verifica_Percentual_Desconto_FrPagto works out the discount again.
                ValidarRegrasFormaPagamento()

                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0

                Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1) 'Validar os descontos do cliente ou forma de pagamento, ja foi validado nao tem necessidade de validar a regra de desconto da forma de pagamento

            End If
        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")

            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the validation input from the screen and passes it to _lancamentoValidacoes. The
    ''' result is kept in _validacaoFormaPagamento, and its description and discount are copied to
    ''' the form.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            ' The error mark is cleared first, so a previous message does not remain after a
            ' successful validation.
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim validar = PreencherObjetoValidarFormaPagamento()
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(validar)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao

            txt_VlDesconto.Text = Format(CDbl(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")
            ' The percentage is the discount divided by ed_VlTotalNF, times 100. For example, a
            ' discount of 50 on a total of 400 gives 12.5, shown with the current culture's
            ' separators. A zero discount uses the fixed "0,00" and skips the division.
            txt_PrDesconto.Text = If(_validacaoFormaPagamento.Lancamento.ValorDesconto > 0, Format(CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text) * 100, "Standard"), "0,00")
        Catch ex As Exception
            ' Throw rethrows the exception unchanged, so the caller's typed catch still sees a
            ' ValidarFormaPagamentoExcecao.
            Throw
        End Try
    End Sub

#End Region

End Class
