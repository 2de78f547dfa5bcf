' Validates and looks up the code fields of a counter-order form: status, customer, freight,
' carrier and volumes. Each Validating handler reads the typed code and queries the database
' through an ADODB client-side recordset opened by Abrir_RecordSet. It then fills the field's
' description label and sets or clears an error icon through Provider_Erro; an unknown code sets
' e.Cancel so focus stays in the field. The search buttons, also fired from KeyDown when the key
' is Cd_Campo_Pesq, store a field-specific name in the shared frm_Nome and open a search form
' through Centra_Pesquisa. After the search returns, the customer paths reread txt_Cliente.Text,
' reload customer settings and defaults, and call Gravar(1). Exceptions go to Trata_Erros with the
' current method name appended.
Imports System.ComponentModel
Imports ADODB
Imports dalroLor.FuncoesPraticagem

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The status field takes four paths. Empty text flags the field as required without
    ''' cancelling, so focus can still leave. Text equal to txt_DescCampo returns untouched, numeric
    ''' text is looked up in TBL_STATUS_GLOBAL, and any other text clears the label and flags it as
    ''' required.
    ''' </summary>
    Private Sub txt_Status_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Status.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status.Text = ""
                Exit Sub
            ElseIf txt_Status.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                ' DoEvents lets the status-bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim Sql As String
                Dim cn As New ADODB.Recordset

                With cn
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count; with a
                    ' server-side cursor ADO can report -1, and the zero test below would then not
                    ' detect a missing code.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed code is concatenated into the SQL text as a number; only text that
                    ' passed IsNumeric reaches this line.
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL" &
                            " WHERE CD_STATUS = " & txt_Status.Text
                    ' Abrir_RecordSet receives the current method name and form name together with
                    ' the recordset and SQL text, and opens cn on CnBanco.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the validation keeps focus in txt_Status until a code that
                        ' exists is typed.
                        e.Cancel = True
                    Else
                        lbl_Status.Text = !DS_STATUS.Value
                        ' An empty message clears the error icon set by an earlier failed attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)

                        ' A status the user lacks permission for still keeps its description and
                        ' does not cancel validation; the user gets a message box and an error
                        ' icon but can leave the field.
                        If Get_Permissao_Status(txt_Status.Text) = False Then
                            MsgBox("Status não Permitido para Usuário Atual!" &
                                    vbCrLf & "Verifique as Configurações." & vbCrLf &
                                    "[Menu / Gerenciador Empresa / Cadastro de Usuário - Opção: Status Fluxograma de Pedidos].",
                                    MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Status não Permitido para Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If

                    ' The recordset is closed before the reference is dropped, so the client
                    ' cursor is released here rather than on garbage collection.
                    .Close()

                    cn = Nothing
                End With
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the status search with the plain form name in frm_Nome, without the suffix the other
    ''' searches use. It then repeats the permission check on whatever numeric code is in txt_Status
    ''' after the search closes.
    ''' </summary>
    Private Sub btn_Status_Click(sender As System.Object, e As System.EventArgs) Handles btn_Status.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqStatus_Global,
                            "frm_Pedidos_Balcao",
                            False, False)

            ' Empty or non-numeric text after the search skips the permission check entirely.
            If IsNumeric(txt_Status.Text) Then
                If Get_Permissao_Status(txt_Status.Text) = False Then
                    MsgBox("Status não Permitido para Usuário Atual!" &
                            vbCrLf & "Verifique as Configurações." & vbCrLf &
                            "[Menu / Gerenciador Empresa / Cadastro de Usuário - Opção: Status Fluxograma de Pedidos].",
                            MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Status não Permitido para Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cliente.GotFocus
        ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cliente.LostFocus
        SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The character returned by Letras replaces the typed one, so the filter decides which
        ' keystrokes reach the box.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' The search key behaves like clicking btn_Cliente, including the reload sequence that
            ' runs after the search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Customer validation. Empty text clears the delivery address and flags the field, and text
    ''' matching txt_DescCampo returns. Numeric text is looked up in SEL_CLIENTES, other text opens
    ''' the entity search. Every path past the first two ends by showing the delivery address for
    ''' the current code.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            If txt_Cliente.Text = "" Then
                ExibirEnderecoEntrega(txt_Cliente.Text)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""
                Exit Sub
            ElseIf txt_Cliente.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_OBS.Text) <> "" Then
                txt_OBS.Text = ""
            End If

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()

                Dim Sql As String
                Dim cn As New ADODB.Recordset

                With cn
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed value matches either the entity code or the unformatted CPF/CNPJ.
                    ' For example, 12345678000199 finds the customer with that code or that
                    ' document. Both alternatives sit inside parentheses, so the active-customer
                    ' conditions apply to both. The branch filter is appended as returned, so it
                    ' must bring its own leading AND or be empty.
                    Dim Filtro As String = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR " & "NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')" & Get_Filtro_Entidade_Filial(Me)

                    ' For a user tied to a salesperson, the filter is narrowed further with the
                    ' clause from Verifica_Vendedores_Entidade.
                    If Codigo_Usuario_Vendedor > 0 Then
                        Filtro = Filtro & Verifica_Vendedores_Entidade()
                    End If

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, X_EXIBIR_HISTORICO_MOVIMENTACAO, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS, NR_DDD, NR_TELEFONE FROM DBO.SEL_CLIENTES WHERE " & Filtro
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Writing CD_ENTIDADE back replaces a typed CPF/CNPJ with the entity code,
                        ' so every later call in this block that reads txt_Cliente.Text gets the
                        ' code.
                        txt_Cliente.Text = !CD_ENTIDADE.Value
                        lbl_Cliente.Text = !DS_ENTIDADE.Value

                        ' The label is built as name, then " (DDD)" and " phone" only when those
                        ' columns are not null, then CNPJ, IE and "  -  city/UF". NR_IE is never
                        ' null because the query wraps it in ISNULL; the document, city and state
                        ' columns are used unguarded.
                        If IsDBNull(!NR_DDD.Value) = False Then
                            lbl_Cliente.Text = lbl_Cliente.Text & " (" & !NR_DDD.Value & ")"
                        End If

                        If IsDBNull(!NR_TELEFONE.Value) = False Then
                            lbl_Cliente.Text = lbl_Cliente.Text & " " & !NR_TELEFONE.Value
                        End If

                        lbl_Cliente.Text = lbl_Cliente.Text &
                                "  CNPJ: " & !NR_CPFCNPJ.Value & "  INSC. ESTADUAL: " & !NR_IE.Value &
                                "  -  " & !DS_CIDADE.Value & "/" & !DS_UF.Value

                        ' The history tab is shown or hidden per customer, following the
                        ' X_EXIBIR_HISTORICO_MOVIMENTACAO flag of the row found.
                        If !X_EXIBIR_HISTORICO_MOVIMENTACAO.Value = True Then
                            tab_Principal.Visible = True
                        Else
                            tab_Principal.Visible = False
                        End If

                        ' The average-cost pricing flag is reloaded for every customer validated
                        ' here, so it always follows the current customer.
                        X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(!CD_ENTIDADE.Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                        ' Get_Configuracoes_Pedidos_Local is called first in each of the three
                        ' customer paths, ahead of the test that reads
                        ' X_Bloquear_Lcto_Dias_Venda_Vencido and Nr_Dias_Verificar_Ultima_Venda.
                        Get_Configuracoes_Pedidos_Local()

                        ' The last-sale check runs only when the blocking flag is off.
                        If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                            Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If

                        Get_Dados_Padrao_Cliente()
                        Carrega_Grid_Ultima_Venda(txt_Cliente.Text)
                        ' Gravar(1) is called after the defaults and last-sale grid are loaded for
                        ' the new customer.
                        Gravar(1)

                        'Verifica Adiantamento
                        If X_Exibir_Adiantamento_Cliente = True Then
                            Verifica_Valor_Adiantamento(txt_Cliente.Text)
                        End If
                    End If

                    ' Only the successful path and the not-found path reach this close; both fall
                    ' through without Exit Sub.
                    .Close()

                    cn = Nothing
                End With
            Else
                ' Non-numeric, non-empty text, such as part of a name, opens the entity search
                ' with the "_Cliente" suffix in frm_Nome, then rereads txt_Cliente.Text.
                If txt_Cliente.Text <> "" Then
                    frm_Nome = Me.Name & "_Cliente"

                    Centra_Pesquisa(frm_PesqEntidades,
                                    "frm_Clientes",
                                    False, False)

                    ' If the field still holds non-numeric text after the search, for instance
                    ' because nothing was chosen, the field and label are cleared and flagged as
                    ' required.
                    If Not IsNumeric(txt_Cliente.Text) Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' A numeric code from the search runs the same reload sequence as the
                        ' lookup path, but here the label is not rebuilt from the database.
                        Get_Configuracoes_Pedidos_Local()

                        If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                            Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        End If

                        Get_Dados_Padrao_Cliente()
                        Carrega_Grid_Ultima_Venda(txt_Cliente.Text)
                        X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(txt_Cliente.Text)

                        Gravar(1)

                        ' Int32.Parse needs whole-number text within Int32 range; other numeric
                        ' text throws and is handled by the Catch below.
                        If Int32.Parse(txt_Cliente.Text) > 0 Then
                            ' The delivery address is looked up with Codigo_Pesquisado rather than
                            ' the text box value, filling lblEnderecoEntrega and
                            ' txtEnderecoEntrega from TBL_ENTIDADES_ENDERECO_ENTREGA.
                            FuncoesPraticagem.BuscaNomePesquisaSecundaria(
                    Codigo_Pesquisado,
                    "TBL_ENTIDADES_ENDERECO_ENTREGA",
                    lblEnderecoEntrega,
                    txtEnderecoEntrega,
                    "DS_ENDERECO_ENTREGA",
                    "CD_ITEM",
                    "",
                    True,
                    False)
                        End If
                    End If

                    'Verifica Adiantamento
                    If X_Exibir_Adiantamento_Cliente = True Then
                        ' This check sits outside the IsNumeric test after the search, so it also
                        ' runs when the field has just been cleared.
                        Verifica_Valor_Adiantamento(txt_Cliente.Text)
                    End If

                Else
                    lbl_Cliente.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Reached by every path except the two early exits, so the delivery address always
            ' reflects the code now in the box, even when the lookup failed.
            ExibirEnderecoEntrega(txt_Cliente.Text)

            If txtEnderecoEntrega.Text <> "" Then
                ' A description is only requested when an address code is present; an empty code
                ' leaves lblEnderecoEntrega as ExibirEnderecoEntrega set it.
                lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(txtEnderecoEntrega.Text, txt_Cliente.Text)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the customer search and, if a numeric code is in the field afterwards, reloads
    ''' settings, defaults, last-sale grid and price flag, then calls Gravar(1). Unlike the
    ''' Validating path, it neither rebuilds lbl_Cliente nor checks advances.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name & "_Cliente"

            Centra_Pesquisa(frm_PesqEntidades,
                            "frm_Clientes",
                            False, False)

            If IsNumeric(txt_Cliente.Text) Then
                Get_Configuracoes_Pedidos_Local()

                If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then
                    Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                End If

                Get_Dados_Padrao_Cliente()
                Carrega_Grid_Ultima_Venda(txt_Cliente.Text)
                X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(txt_Cliente.Text)

                Gravar(1)
                ' The delivery address is refreshed only when a numeric code is present after the
                ' search.
                ExibirEnderecoEntrega(txt_Cliente.Text)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Frete.GotFocus
        ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Frete.LostFocus
        SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        ' Numeros maps the key code to the code that is kept, so the filter can swap or suppress
        ' the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            ' The search key opens the freight search through btn_Frete_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Frete_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the status field, against TBL_FRETES: empty or non-numeric text is flagged
    ''' as required, and an unknown code cancels validation.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        Try
            If txt_Frete.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub
            ElseIf txt_Frete.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim Sql As String
                Dim cn As New ADODB.Recordset

                With cn
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_FRETE FROM DBO.TBL_FRETES" &
                            " WHERE CD_FRETE = " & txt_Frete.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in txt_Frete until a freight code that exists is
                        ' entered.
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = !DS_FRETE.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    cn = Nothing
                End With
            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The freight search uses the generic frm_PesqPadrao with an empty second argument, so only
    ''' the "_Frete" suffix in frm_Nome identifies which field the search is for.
    ''' </summary>
    Private Sub btn_Frete_Click(sender As System.Object, e As System.EventArgs)
        Try
            frm_Nome = Me.Name & "_Frete"

            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Transportador.GotFocus
        ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Transportador.LostFocus
        SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The carrier is optional. Empty or non-numeric text clears the label and icon without error.
    ''' A numeric code must belong to an entity marked X_Transportador = 1 within the branch filter,
    ''' and that entity must be active.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            If txt_Transportador.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim Sql As String
                Dim cn As New ADODB.Recordset

                With cn
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_Transportador = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cn, Sql)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        ' These paths exit early, so the recordset is closed here because the
                        ' shared Close below is skipped.
                        txt_Transportador.Focus()
                        .Close()
                        Exit Sub
                    Else
                        ' An inactive carrier is rejected the same way as an unknown one, with the
                        ' field kept focused and validation cancelled.
                        If !X_ATIVO.Value = False Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                            txt_Transportador.Focus()
                            e.Cancel = True
                            .Close()
                            Exit Sub
                        Else
                            lbl_Transportador.Text = !DS_ENTIDADE.Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If

                    .Close()

                    cn = Nothing
                End With
            Else
                ' An empty message removes any icon left by an earlier rejected carrier.
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(sender As System.Object, e As System.EventArgs) Handles btn_Transportador.Click
        Try
            frm_Nome = Me.Name & "_Transportador"

            ' Opens the entity search with "frm_Transportador" and the "_Transportador" suffix in
            ' frm_Nome; the carrier is then validated when the field is left.
            Centra_Pesquisa(frm_PesqEntidades,
                            "frm_Transportador",
                            False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrVolumes_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrVolumes.GotFocus
        ComFocus(Me, txt_NrVolumes, "Quantidade de Volumes.", 0)
    End Sub

    Private Sub txt_NrVolumes_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        ' During this KeyPress the active control is txt_NrVolumes, so NumerosD receives the key
        ' code together with the text typed so far.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrVolumes_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrVolumes.LostFocus
        SemFocus(Me, txt_NrVolumes, 1)
    End Sub

    Private Sub txt_NrVolumes_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrVolumes.Validating
        ' Validation only reformats the fields through Formata_Campos and never cancels, so any
        ' volume value lets focus leave.
        Formata_Campos()
    End Sub

    Private Sub txt_VlOutras_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub
End Class
