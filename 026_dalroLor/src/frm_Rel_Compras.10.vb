' Manages the filter fields of a purchase-report form. Each code box filters its keystrokes
' through Funcoes.Numeros and marks focus with Procedures.ComFocus and SemFocus. On Validating, it
' looks the code up through an ADODB recordset and either writes the description into the matching
' label or sets the shared error provider and keeps focus in the box. Lookup buttons, and the
' search key Variaveis.Cd_Campo_Pesq, store a name in Variaveis.frm_Nome before handing a search
' form to Procedures.Centra_Pesquisa. The date boxes require a value and copy the initial date
' into the final date when needed, while the report and layout combos rebuild the filters.
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

#Region "Campos - Entidades"

    '// Antes de Sair do Campo //
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        ' Every exception in the lookup is sent to Procedures.Trata_Erros and e.Cancel is not set,
        ' so a failed query or conversion lets focus leave the box. When the text equals
        ' Variaveis.txt_DescCampo, the handler returns before touching the label or the error
        ' provider.
        Try
            '// Se Foi Teclado [F8] //
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            '// Verifica a Existencia de Dados //
            If IsNumeric(txt_Entidade.Text) Then
                '// Mostra a Barra de Status //
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' Lets the status bar text paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' The text reaches the WHERE clause only after IsNumeric accepted it. The
                    ' branch filter is appended right after the comparison, so its result must
                    ' carry its own leading connector or add nothing.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text & Funcoes.Get_Filtro_Entidade_Filial(Me)
                    ' Abrir_RecordSet receives the handler name and the form name along with the
                    ' recordset and the SQL, so errors it raises can be tied to this event.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                    Sql = String.Empty
                    '// Se não Encontrou o Registro Desejado... //
                    If .RecordCount = 0 Then
                        ' Unknown code: the error icon goes beside the box and e.Cancel holds
                        ' focus there until the user enters a valid code or clears it.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        'Sai do Campo
                    Else
                        '// Postagem do Campo de Descrição //
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        ' Found: an empty message removes any icon left by an earlier failed
                        ' attempt.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed before the reference is dropped, on both the found
                    ' and not-found paths.
                    .Close()
                    rs = Nothing
                End With
            Else
                '// Não Foi Informado Campo //
                lbl_Entidade.Text = ""
                ' Empty or non-numeric text is treated as no filter: the description label is
                ' emptied, the error icon is cleared, and focus may leave.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Er As Exception
            ' The message passed on is the exception text, a line break, then the handler name,
            ' for example "...<message>" + vbCrLf + "Natureza do Evento: txt_Entidade_Validating".
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the search context from the first 15 characters of the form name plus a field suffix.
    ''' For "frm_Rel_Compras", which is exactly 15 characters, frm_Nome becomes
    ''' "frm_Rel_Compras_Entidade".
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            '// Lê o Nome deste Formulário //
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Entidade"

            ' Uses the entity search form with the name "frm_Clientes", while the carrier lookup
            ' uses the same search form with "frm_Transportador".
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Executing is delegated to the configured print key instead of calling report code directly.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            ' Wraps the key description in braces, the SendKeys syntax for named keys, so a
            ' description such as F10 would be sent as {F10}. The keystroke goes to whichever
            ' control has focus.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The layout combo is rebuilt for the new report before the filters are configured, so
    ''' Configura_Filtros sees the layout list that matches the selected report.
    ''' </summary>
    Private Sub cmb_Relatorio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged
        Configura_Layout_Combo_Relatorios()
        Configura_Filtros()
    End Sub

    ''' <summary>
    ''' A layout change alone only reconfigures the filters; the layout list itself is left as is.
    ''' </summary>
    Private Sub cmb_Layout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged
        Configura_Filtros()
    End Sub

#Region "Campos - Data Inicial"

    ''' <summary>
    ''' The date, natureza and product boxes pass 0 as the last ComFocus argument, while the
    ''' carteira, payment, carrier and branch boxes pass 1.
    ''' </summary>
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Procedures.ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Procedures.SemFocus(Me, txt_DtInicial, 1)
    End Sub

    ''' <summary>
    ''' The typed character code goes through Funcoes.Numeros and the returned code replaces the
    ''' key, so that function decides what the box accepts. Every code box on the form uses this
    ''' same filter.
    ''' </summary>
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The initial date is mandatory: empty text shows an error icon but does not set e.Cancel, so
    ''' focus can still leave.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            '// Consistencia dos Campos []
            If txt_DtInicial.Text = "" Then
                ' Exits right after flagging, so the final date is neither copied nor cleared.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtInicial.Text) <> "" Then
                ' Format_Data receives the textbox as well as its text. A False result sets
                ' e.Cancel and keeps the cursor in the field.
                If Funcoes.Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True 'O Cursor não sai do Campo...
                    Exit Sub
                End If

                '// Se o Campo Data Final estive Vazio //
                If IsDate(txt_DtFinal.Text) = False Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                ' Reached only for spaces-only text, which also empties the final date.
                txt_DtFinal.Text = ""
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos - Data Final"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Procedures.ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Procedures.SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rules as the initial date: empty text is flagged without holding focus, and invalid
    ''' text keeps focus.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            '// Consistencia dos Campos []
            If txt_DtFinal.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtFinal.Text) <> "" Then
                If Funcoes.Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True 'O Cursor não sai do Campo...
                    Exit Sub
                End If
            Else
                ' Reached only for spaces-only text, which is replaced with the initial date's
                ' text.
                txt_DtFinal.Text = txt_DtInicial.Text
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos - Carteira"

    ''' <summary>
    ''' Carteira code box: it has its own lookup button and search key, and accepts an empty value.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the same lookup as the button, passing the key event as plain
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the carteira code, optionally through the branch-aware query chosen below.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            '// Se Foi Teclado [F8] //
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            '// Verifica a Existencia de Dados //
            If IsNumeric(txt_Carteira.Text) Then
                '// Mostra a Barra de Status //
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' Flushes the status message to the screen before the query runs.
                Application.DoEvents()

                Dim Sql As String

                Dim rs = New ADODB.Recordset
                rs.ActiveConnection = ConexaoBd.CnBanco
                ' A client cursor is needed so RecordCount below is an actual count.
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' This flag selects the SQL source. When set, Funcoes.ValidarFiliaisCarteira
                ' builds the query from the code converted by CInt, and a numeric text beyond
                ' Integer range makes CInt throw into the Catch below.
                If validarFiliaisCarteiraPagamento = True Then
                    Sql = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    ' Without the branch check, only active carteiras (X_ATIVO = 1) match.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                ' Both SQL variants must return DS_CARTEIRA, because the found branch reads that
                ' column by name.
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                Sql = String.Empty
                '// Se não Encontrou o Registro Desejado... //
                If rs.RecordCount = 0 Then
                    ' No row: the error icon is set and e.Cancel holds focus in the box.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    'Sai do Campo
                Else
                    '// Postagem do Campo de Descrição //
                    lbl_Carteira.Text = rs.Fields("DS_CARTEIRA").Value
                    ' Clears the icon once the code resolves to a description.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' Closed on both outcomes before the reference is released.
                rs.Close()
                rs = Nothing
            Else
                '// Não Foi Informado Campo //
                lbl_Carteira.Text = ""
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome becomes "frm_Rel_Compras_Carteira", and the generic search form is used with the
    ''' name "frm_Carteira".
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            '// Lê o Nome deste Formulário //
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Carteira"

            ' The generic search form is also shared by the payment-method lookup, told apart by
            ' the name string passed here.
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos - Forma de Pagamento"

    ''' <summary>
    ''' Payment-method code box: it mirrors the carteira field, including the branch-validation
    ''' switch.
    ''' </summary>
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Non-numeric text only empties the description label. Any error icon from an earlier failed
    ''' lookup stays until a later valid lookup clears it.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            '// Se Foi Teclado [F8] //
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            '// Verifica a Existencia de Dados //
            If IsNumeric(txt_FrPagto.Text) Then
                '// Mostra a Barra de Status //
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Sql As String

                Dim rs = New ADODB.Recordset
                rs.ActiveConnection = ConexaoBd.CnBanco
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' The same flag as the carteira lookup selects
                ' Funcoes.ValidarFiliaisFormaPagamento, which must return a DS_FORMA_PAGAMENTO
                ' column.
                If validarFiliaisCarteiraPagamento = True Then
                    Sql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    ' Otherwise only active payment methods (X_ATIVO = 1) match the code.
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                '// Se não Encontrou o Registro Desejado... //
                Sql = String.Empty
                ' A zero count sets the error icon and holds focus; otherwise the label shows the
                ' description.
                If rs.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    'Sai do Campo
                Else
                    '// Postagem do Campo de Descrição //
                    lbl_FrPagto.Text = rs.Fields("DS_FORMA_PAGAMENTO").Value
                    ' Removes the icon once a valid code is found.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' Closed on both outcomes before the reference is dropped.
                rs.Close()
                rs = Nothing
            Else
                '// Não Foi Informado Campo //
                lbl_FrPagto.Text = ""
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key opens the payment-method lookup through the button handler.
    ''' </summary>
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome becomes "frm_Rel_Compras_FrPagto", and the generic search form is used with the
    ''' name "frm_Forma_Pagamento".
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            '// Lê o Nome deste Formulário //
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_FrPagto"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos - Transportador"

    ''' <summary>
    ''' Carrier code box: carriers are rows of the entity table flagged as transporters.
    ''' </summary>
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Procedures.ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Procedures.SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same flow as the entity lookup, with an extra carrier condition in the query.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            '// Se Foi Teclado [F8] //
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            '// Verifica a Existencia de Dados //
            If IsNumeric(txt_Transportador.Text) Then
                '// Mostra a Barra de Status //
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                ' Shows the status text before the blocking query.
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client cursor keeps RecordCount accurate for the not-found test.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' X_Transportador = 1 restricts the match to carriers, and the branch filter
                    ' then follows it. So a valid entity code that is not a carrier is rejected as
                    ' not found.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & _
                          " AND X_Transportador = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)
                    ' The handler and form names are passed for error context.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                    Sql = String.Empty
                    '// Se não Encontrou o Registro Desejado... //
                    If .RecordCount = 0 Then
                        ' Not found or not a carrier: the icon is set and focus is held.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        'Sai do Campo
                    Else
                        '// Postagem do Campo de Descrição //
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        ' The icon is cleared once the carrier description is shown.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closed before the reference is released.
                    .Close()
                    rs = Nothing
                End With
            Else
                '// Não Foi Informado Campo //
                lbl_Transportador.Text = ""
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome becomes "frm_Rel_Compras_Transportador", and the entity search form is used with
    ''' the name "frm_Transportador".
    ''' </summary>
    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            '// Lê o Nome deste Formulário //
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Transportador"

            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key runs the carrier lookup button.
    ''' </summary>
    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos - Filial"

    ''' <summary>
    ''' Branch code box: it has focus, keystroke and validation handlers only, with no search key or
    ''' button.
    ''' </summary>
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Procedures.ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Procedures.SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The branch is checked against the current company rather than through the entity branch
    ''' filter.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            '// Se Foi Teclado [F8] //
            If ed_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric or empty text skips the query and only empties the branch description.
            If IsNumeric(ed_Filial.Text) Then
                '// Mostra a Barra de Status //
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' Lets the status message appear before the query.
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' The branch must belong to Variaveis.Codigo_Empresa, so a code from another
                    ' company counts as not found.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    ' The handler and form names are passed along with the query.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                    Sql = String.Empty
                    'Se não Encontrou o Registro Desejado...
                    If .RecordCount = 0 Then
                        ' Not found: the icon is shown and the cursor stays in the box.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        'Sai do Campo
                    Else
                        'Postagem do Campo de Descrição
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        ' Found: the icon is cleared.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closed before the reference is dropped.
                    .Close()
                    rs = Nothing
                End With
            Else
                'Não Foi Informado Campo
                lbl_Filial.Text = ""
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campos - Natureza de estoque"

    ''' <summary>
    ''' Natureza code box: ComFocus receives 0 here, like the date boxes.
    ''' </summary>
    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        Procedures.ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        Procedures.SemFocus(Me, txt_CME, 1)
    End Sub

    ''' <summary>
    ''' The search key runs the natureza lookup directly.
    ''' </summary>
    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric keystroke filter as the other code boxes.
    ''' </summary>
    Private Sub txt_CME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The natureza query applies neither the active flag nor the branch filter, so any existing
    ''' CD_CME is accepted.
    ''' </summary>
    Private Sub txt_CME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            '// Se Foi Teclado [F8] //
            If txt_CME.Text = Variaveis.txt_DescCampo Then Exit Sub

            '// Verifica a Existencia de Dados //
            If IsNumeric(txt_CME.Text) Then
                '// Mostra a Barra de Status //
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                ' Shows the status message before querying.
                Application.DoEvents()

                Dim rs = New ADODB.Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client cursor keeps the RecordCount test reliable.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' The code is only concatenated after IsNumeric accepted the text.
                    Sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text
                    ' The query is opened through the shared recordset helper.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                    Sql = String.Empty
                    '// Se não Encontrou o Registro Desejado... //
                    If .RecordCount = 0 Then
                        ' Unknown code: the icon is shown and focus is held.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        'Sai do Campo
                    Else
                        '// Postagem do Campo de Descrição //
                        lbl_CME.Text = .Fields("DS_CME").Value
                        ' The icon is cleared after a successful lookup.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closed before release.
                    .Close()
                    rs = Nothing
                End With
            Else
                '// Não Foi Informado Campo //
                lbl_CME.Text = ""
            End If

        Catch Er As Exception
            Procedures.Trata_Erros(Er.Message & vbCrLf & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other lookup buttons, there is no Try block and no suffix. frm_Nome is just the
    ''' 15-character prefix "frm_Rel_Compras", and any exception from Centra_Pesquisa propagates out
    ''' of the handler.
    ''' </summary>
    Private Sub btn_CME_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CME.Click
        '// Lê o Nome deste Formulário //
        Variaveis.frm_Nome = Mid(Me.Name, 1, 15)
        Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

#End Region

#Region "Campos - Produto"

    ''' <summary>
    ''' The product box only has focus handlers here, so it gets no keystroke filter and no lookup
    ''' from this code.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Procedures.ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    ''' <summary>
    ''' SemFocus receives 1, as in every other LostFocus handler on the form.
    ''' </summary>
    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Procedures.SemFocus(Me, txt_Produto, 1)
    End Sub

#End Region

End Class
