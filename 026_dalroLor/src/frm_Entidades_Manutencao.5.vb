' Manages the lookup fields of an entity maintenance form: seller, payment method, wallet, price
' table, carrier, type and classification. A typed code is checked in a Validating handler, which
' queries CnBanco through a client-side ADODB recordset, shows the found description in the
' matching label, or shows an error through frm_Principal.ErrorProvider and keeps the focus in the
' field. The search key (Cd_Campo_Pesq) or the field's button sets the shared frm_Nome first and
' then opens a search form through Centra_Pesquisa. Most fields also get a ComFocus/SemFocus pair
' on focus changes and a KeyPress filter through Numeros.
Imports System.ComponentModel

Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form

#Region "Controles - Vendedores"

    ''' <summary>
    ''' Looks up a typed seller code and accepts it only if the entity is flagged as a seller
    ''' (X_VENDEDOR = 1) and is reachable from the current branch. On a hit the seller's description
    ''' goes into lbl_Vendedor. On a miss the field is marked with an error and validation is
    ''' cancelled.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Vendedor.Validating

        ' Declared before the Try so that the Catch block can still reach the recordset.
        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Try

            ' When the text equals txt_DescCampo, no lookup runs and nothing changes, whether
            ' label, error or cancel state.
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric is False for empty text, so clearing the field takes the Else branch. That
            ' branch blanks the label and never cancels, which means an empty seller is accepted.
            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' Processes pending messages so the status bar repaints with the wait message
                ' before the query blocks the UI thread.
                Application.DoEvents()

                Rec_Pesquisa = New ADODB.Recordset
                Dim vSql_Pesquisa As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count once the
                    ' recordset is open. A server-side forward-only cursor can report -1, and the
                    ' zero test below would then treat a missing code as found.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch clause accepts a Null DS_FILIAIS_ACESSO, an exact match, or a
                    ' whole entry of a semicolon-separated list. For example, with Codigo_Filial
                    ' "2", "1;2" matches through '%;2' and "2;5" through '2;%'.
                    ' Get_Filtro_Entidade_Filial is appended as-is after the closing parenthesis,
                    ' so its text must begin with its own connector or be empty.
                    vSql_Pesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)

                    ' The connection and cursor location must be assigned before this call,
                    ' because both are set on Rec_Pesquisa above.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Pesquisa, vSql_Pesquisa)

                    vSql_Pesquisa = String.Empty

                    ' A row must match the code, the seller flag and the branch rule at the same
                    ' time. For example, entity 15 with X_VENDEDOR = 0, or with DS_FILIAIS_ACESSO
                    ' "3;4" while Codigo_Filial is "2", returns no rows and is rejected.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Reads the description from the current row, which is the first row just
                        ' after opening.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Closes the recordset on the normal path and drops the reference. A failure
                    ' is handled by Fechar_Recordset in the Catch block.
                    .Close()
                    Rec_Pesquisa = Nothing
                End With

            Else

                ' Non-numeric text cannot be queried. The stale description is cleared, and
                ' Provider_Erro is called with an empty message, the same call the success branch
                ' uses.
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' Rec_Pesquisa is still Nothing here if the failure came before the recordset was
            ' created.
            Call Fechar_Recordset(Rec_Pesquisa)
            ' e.Cancel is left unset on this path, so focus may still leave the field after the
            ' error is reported.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the entity search form for choosing a seller.
    ''' </summary>
    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Vendedor.Click

        Try

            ' frm_Nome must be set before the search form opens. The "_Vendedor" suffix tells
            ' which field on this form the search was started for.
            frm_Nome = Me.Name & "_Vendedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "Controles - Formas de Pagamento"

    ''' <summary>
    ''' Calls ComFocus with the field's hint text and mode 1. SemFocus on LostFocus is called with
    ''' the same mode.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Forma_Pagamento.GotFocus
        Call ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_Forma_Pagamento_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Forma_Pagamento.LostFocus
        Call SemFocus(Me, txt_Forma_Pagamento, 1)
    End Sub

    ''' <summary>
    ''' Lets the user open the payment-method search from the keyboard instead of clicking the
    ''' button.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown

        Try

            ' Only the key in Cd_Campo_Pesq triggers the search. The button handler is called
            ' directly, and the KeyEventArgs is passed where it expects EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Forma_Pagamento_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress
        ' Each typed character is replaced by Numeros' result for its UTF-16 code, so typing "5"
        ' passes 53. The result is converted back with Convert.ToChar, so Numeros must return a
        ' valid character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the seller lookup pattern, but against the payment-method table with no branch
    ''' filter.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Forma_Pagamento.Validating

        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Try

            If txt_Forma_Pagamento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Forma_Pagamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Rec_Pesquisa = New ADODB.Recordset
                Dim vSql_Pesquisa As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only active payment methods match. For example, a code whose row has X_ATIVO
                    ' = 0 returns no rows and is rejected with an error.
                    vSql_Pesquisa = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Pesquisa, vSql_Pesquisa)

                    vSql_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rec_Pesquisa = Nothing
                End With

            Else

                lbl_Forma_Pagamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Fechar_Recordset(Rec_Pesquisa)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic search form for payment methods.
    ''' </summary>
    Private Sub btn_Forma_Pagamento_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Forma_Pagamento.Click

        Try

            ' frm_PesqPadrao is shared with the wallet and type searches. The second argument and
            ' the frm_Nome suffix ("_FrPagto", "_Carteira", "_Tipos") tell those calls apart.
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Controles - Carteira"

    ''' <summary>
    ''' Starts the focus handlers for the wallet field, which follow the same ComFocus/SemFocus
    ''' pairing with mode 1.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            ' The wallet search opens the same way as the payment-method one, through the button
            ' handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Same per-key filter through Numeros as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates a wallet code against TBL_FINANCEIRO_CARTEIRA. Recordset handling, error marking
    ''' and cancel rules match the seller lookup.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Carteira.Validating

        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Try

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Rec_Pesquisa = New ADODB.Recordset
                Dim vSql_Pesquisa As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Matches only wallets with X_ATIVO = 1.
                    vSql_Pesquisa = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Pesquisa, vSql_Pesquisa)

                    vSql_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The wallet description is shown only after a row was found, so
                        ' lbl_Carteira never keeps text for a rejected code.
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rec_Pesquisa = Nothing
                End With

            Else

                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Fechar_Recordset(Rec_Pesquisa)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic search form for wallets.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Carteira.Click

        Try

            ' The "_Carteira" suffix lets this search be told apart from the other frm_PesqPadrao
            ' searches opened from this form.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Controles - Tabela de Preços"

    ''' <summary>
    ''' Starts the focus handlers for the price-table field.
    ''' </summary>
    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try

            ' Opens the price-table search through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tabela_Preco_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates a price-table code against TBL_TABELA_PRECOS, using the same flow as the other
    ''' lookups on this form.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Try

            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Rec_Pesquisa = New ADODB.Recordset
                Dim vSql_Pesquisa As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Active price tables only, and with no branch filter.
                    vSql_Pesquisa = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Pesquisa, vSql_Pesquisa)

                    vSql_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows the price-table description once the code is found.
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rec_Pesquisa = Nothing
                End With

            Else

                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Fechar_Recordset(Rec_Pesquisa)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the dedicated price-table search form.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Tabela_Preco.Click

        Try

            ' frm_Nome carries the bare form name, and the form argument is empty. Unlike the
            ' shared search forms, this one needs no suffix to tell fields apart.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Controles - Transportador"

    ''' <summary>
    ''' Starts the focus handlers for the carrier field.
    ''' </summary>
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Transportador.KeyDown

        Try

            ' Opens the carrier search through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates a carrier code, which is an entity with the carrier flag set.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Transportador.Validating

        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Try

            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Rec_Pesquisa = New ADODB.Recordset
                Dim vSql_Pesquisa As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Requires X_TRANSPORTADOR = 1 and appends Get_Filtro_Entidade_Filial. It has
                    ' no DS_FILIAIS_ACESSO clause, unlike the seller query, so branch restriction
                    ' comes only from that appended filter.
                    vSql_Pesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Pesquisa, vSql_Pesquisa)

                    vSql_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows the carrier's entity description.
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rec_Pesquisa = Nothing
                End With

            Else

                lbl_Transportador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Fechar_Recordset(Rec_Pesquisa)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the entity search form for choosing a carrier.
    ''' </summary>
    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Transportador.Click

        Try

            ' frm_PesqEntidades also serves the seller search. The "_Transportador" suffix and the
            ' "frm_Transportador" argument tell the two apart.
            frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Controles - Tipos"

    ''' <summary>
    ''' Starts the focus handlers for the entity-type field.
    ''' </summary>
    Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo.GotFocus
        Call ComFocus(Me, txt_Tipo, "Código do Tipo.", 1)
    End Sub

    Private Sub txt_Tipo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo.LostFocus
        Call SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Tipo.KeyDown

        Try

            ' Opens the type search through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates an entity-type code against TBL_ENTIDADES_TIPO.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Tipo.Validating

        Dim Rec_Pesquisa As ADODB.Recordset = Nothing
        Try

            If txt_Tipo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Cliente."
                Application.DoEvents()

                Rec_Pesquisa = New ADODB.Recordset
                Dim vSql_Pesquisa As String

                With Rec_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Matches on the code alone, with no X_ATIVO condition like the payment,
                    ' wallet and price-table queries have.
                    vSql_Pesquisa = "SELECT DS_TIPO FROM DBO.TBL_ENTIDADES_TIPO WHERE CD_TIPO = " & txt_Tipo.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Pesquisa, vSql_Pesquisa)

                    vSql_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows the type description on a match.
                        lbl_Tipo.Text = .Fields("DS_TIPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rec_Pesquisa = Nothing
                End With

            Else

                lbl_Tipo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Fechar_Recordset(Rec_Pesquisa)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic search form for entity types.
    ''' </summary>
    Private Sub btn_Tipo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Tipo.Click

        Try

            ' The "_Tipos" suffix identifies this field when frm_PesqPadrao is opened.
            frm_Nome = Me.Name & "_Tipos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Controles - Classificação"

    ''' <summary>
    ''' Starts the focus handlers for the classification field, which use the same hint-and-mode
    ''' pattern.
    ''' </summary>
    Private Sub txt_Classificacao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub

    Private Sub txt_Classificacao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Classificacao.KeyDown

        Try

            ' Opens the classification search through btn_Classificacao_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Classificacao_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Filters each keystroke through Numeros, like the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region
End Class
