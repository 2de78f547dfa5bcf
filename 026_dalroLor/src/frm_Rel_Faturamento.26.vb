' Handles the filter fields of a billing report form: a date range and code fields for entity,
' wallet (carteira), payment form, transporter and seller. Each code field uses the same pattern.
' GotFocus and LostFocus go to the shared ComFocus and SemFocus helpers, and KeyPress rewrites
' every typed character through Funcoes.Numeros. Validating looks the code up on CnBanco through
' Abrir_RecordSet, then either shows the description in the matching label or flags the field
' through frm_Principal.ErrorProvider and cancels. The lookup buttons store a context key in
' Variaveis.frm_Nome before opening a search form, and the report and layout combos reconfigure
' the filters when their selection changes.
Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Controles do Formulario"

#End Region

#Region "Entidades"

    ''' <summary>
    ''' Numeric text is looked up by entity code or by document number, non-numeric text opens the
    ''' entity search form, and empty text clears the label and the error without cancelling, so an
    ''' empty entity is accepted.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Dim DbAux As New ADODB.Recordset
        Try
            ' Text equal to Variaveis.txt_DescCampo returns at once, leaving the label, the error
            ' icon and the focus as they were.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Consulta As String
                ' rs is the same Recordset object as DbAux, only seen through the _Recordset
                ' interface, so opening DbAux below also fills rs.
                Dim rs As _Recordset = DbAux

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count instead of
                    ' -1, which the zero-row test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' For text 123 the WHERE becomes (CD_ENTIDADE = 123 OR
                ' DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '123') followed by the branch filter;
                ' the parentheses make that filter apply to both alternatives, not only the
                ' document comparison.
                Consulta = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Entidade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "')" & Funcoes.Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, DbAux, Consulta)

                Consulta = String.Empty

                ' Setting e.Cancel keeps the focus in the field until a code that exists is typed.
                If rs.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    ' If both the code and a document number match, several rows can come back;
                    ' only the current row, the first one after opening, is read.
                    lbl_Entidade.Text = rs.Fields("DS_ENTIDADE").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The normal path closes the recordset itself, while the Catch path leaves that to
                ' Fechar_Recordset, because an exception may happen before or after it is opened.
                rs.Close()
                DbAux = Nothing
                rs = Nothing

            ElseIf txt_Entidade.Text <> "" Then

                ' Left keeps at most 19 characters of the form name, so frm_Rel_Faturamento, which
                ' is exactly 19 characters, yields the key frm_Rel_Faturamento_Entidade;
                ' btn_Entidade_Click builds the same key.
                Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Me.Name, 19) & "_" & "Entidade"

                Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                ' If the text is still not numeric after the search call, the field and label are
                ' blanked, so free text is never left in the field by this branch.
                If Not IsNumeric(txt_Entidade.Text) Then
                    txt_Entidade.Text = ""
                    lbl_Entidade.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' Empty text clears the description and any earlier error message without setting
                ' e.Cancel.
                lbl_Entidade.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception
            ' On any exception the recordset is released, the error is reported with this
            ' handler's name, and the focus is kept in the field.
            Fechar_Recordset(DbAux)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' Same key and search form as the non-numeric path of the Validating handler, so the search
    ''' sees the same context whichever way it was opened.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try

            Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Me.Name, 19) & "_" & "Entidade"

            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Geral"

    ''' <summary>
    ''' The click sends the key that Busca_Descricao_Tecla names for Variaveis.Cd_Imprimir, wrapped
    ''' in braces as SendKeys expects (a name F9 would be sent as {F9}), so it runs the same path as
    ''' pressing that key.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The layout combo is reconfigured before the filters, so Configura_Filtros runs with the
    ''' layout list for the newly chosen report.
    ''' </summary>
    Private Sub cmb_Relatorio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged
        Call Configura_Layout_Combo_Relatorios()
        Call Configura_Filtros()
    End Sub
    Private Sub cmb_Layout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged
        Call Configura_Filtros()
    End Sub

#End Region

#Region "Filtros Gerais"


#Region "Data"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call Procedures.ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call Procedures.SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' The character code goes through Funcoes.Numeros and the returned code replaces the typed
        ' character before the text box receives it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty start date is optional only when X_Filtrar_Dt_Login_Vl_Variavel_Contrato is set and
    ''' the report is Contratos; otherwise it gets a required message. A filled date must pass
    ''' Format_Data or the focus stays.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try
            If txt_DtInicial.Text = "" Then

                If Me.X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then

                    Select Case cmb_Relatorio.Text

                        ' For this report both dates are blanked and both error icons cleared, so
                        ' the report runs without a date range.
                        Case "Contratos"
                            txt_DtInicial.Text = ""
                            txt_DtFinal.Text = ""

                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

                            Exit Sub
                    End Select

                End If

                ' No e.Cancel here, so the user can leave the field while the required message is
                ' still shown.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf Trim(txt_DtInicial.Text) <> "" Then

                ' Text made only of spaces is neither empty nor passes this Trim test, so it gets
                ' no message and no formatting; the same holds for the final date.
                If Funcoes.Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then e.Cancel = True
            End If

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call Procedures.ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call Procedures.SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        ' While the start date is empty, e.Handled discards the key, so a final date can only be
        ' typed after a start date.
        If txt_DtInicial.Text = "" Then e.Handled = True
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try
            ' With no start date, the end date's error is cleared whatever it holds and no
            ' formatting is done, matching the KeyPress rule that blocks typing it.
            If txt_DtInicial.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

            ElseIf txt_DtFinal.Text = "" Then
                ' As with the start date, the required message does not cancel validation.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf Trim(txt_DtFinal.Text) <> "" Then

                If Funcoes.Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then e.Cancel = True
            End If

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira"

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus gets 1 here, as in the payment form and transporter fields, and 0 in the date
        ' and seller fields.
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq calls the button handler directly,
            ' passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the entity field, non-numeric text does not open a search here; it falls into the
    ''' Else branch together with empty text.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim DbAux As New ADODB.Recordset
        Try
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()


                With DbAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim consulta As String

                ' The flag validarFiliaisCarteiraPagamento chooses between the query built by
                ' Funcoes.ValidarFiliaisCarteira and a plain query on active wallets; either query
                ' must return a DS_CARTEIRA column, because the label is filled from it below.
                If validarFiliaisCarteiraPagamento Then

                    ' IsNumeric accepts values beyond the Int32 range, and for those CInt throws,
                    ' so the Catch block runs and the focus stays in the field.
                    consulta = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)

                Else

                    ' Only wallets with X_ATIVO = 1 are found, so an inactive code is reported as
                    ' not existing.
                    consulta = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, DbAux, consulta)

                consulta = String.Empty

                If DbAux.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Carteira.Text = DbAux.Fields("DS_CARTEIRA").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' There is no rs alias in this handler, so DbAux alone is closed and released.
                DbAux.Close()
                DbAux = Nothing

            Else
                ' Empty and non-numeric text both clear the label and the error and are accepted
                ' without a lookup.
                lbl_Carteira.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception
            Fechar_Recordset(DbAux)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try

            ' With this form's name the key becomes frm_Rel_Faturamento_Carteira; the suffix tells
            ' the shared frm_PesqPadrao which field it is serving.
            Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Me.Name, 19) & "_" & "Carteira"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Forma Pagamento"

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the wallet field: the filial-aware query or an active-only query, and the
    ''' result must hold DS_FORMA_PAGAMENTO for the label.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Dim DbAux As New ADODB.Recordset
        Try
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()


                With DbAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim consulta As String

                If validarFiliaisCarteiraPagamento Then

                    ' As with the wallet, a numeric text too large for CInt throws here and is
                    ' handled by the Catch block.
                    consulta = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)

                Else

                    ' Inactive payment forms (X_ATIVO other than 1) give no row and are reported
                    ' as not found.
                    consulta = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, DbAux, consulta)

                consulta = String.Empty

                If DbAux.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_FrPagto.Text = DbAux.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                DbAux.Close()
                DbAux = Nothing

            Else
                lbl_FrPagto.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception
            Fechar_Recordset(DbAux)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub
    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try

            ' The suffix FrPagto gives the key frm_Rel_Faturamento_FrPagto for the same
            ' frm_PesqPadrao form used by the wallet field.
            Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Me.Name, 19) & "_" & "FrPagto"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Trasportador"

    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call Procedures.ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub
    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call Procedures.SemFocus(Me, txt_Transportador, 1)
    End Sub
    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The lookup accepts only entities flagged as transporters and within the branch filter;
    ''' non-numeric text is cleared like empty text instead of opening a search.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Dim DbAux As New ADODB.Recordset
        Try
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim Consulta As String
                Dim rs As _Recordset = DbAux

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' For text 45 the query reads WHERE CD_ENTIDADE = 45 AND X_Transportador = 1
                ' followed by the branch filter, so a valid entity code without the transporter
                ' flag is reported as not found.
                Consulta = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_Transportador = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, DbAux, Consulta)

                Consulta = String.Empty

                If rs.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_Transportador.Text = rs.Fields("DS_ENTIDADE").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' rs and DbAux refer to the same object, so closing through rs closes DbAux too,
                ' and both references are dropped.
                rs.Close()
                DbAux = Nothing
                rs = Nothing

            Else
                lbl_Transportador.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception
            Fechar_Recordset(DbAux)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub
    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try

            Variaveis.frm_Nome = Microsoft.VisualBasic.Left(Me.Name, 19) & "_" & "Transportador"

            ' The same entity search form serves the entity field, with frm_Transportador passed
            ' in place of frm_Clientes.
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' The search shortcut works here as in the other code fields; this KeyDown handler
            ' sits after the button handler it calls.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Vendedor"
    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call Procedures.ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call Procedures.SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only entities with X_VENDEDOR = 1 and within the branch filter are accepted, and only
    ''' DS_ENTIDADE is selected because the label is all this handler fills.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Dim DbAux As New ADODB.Recordset
        Try
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Consulta As String
                Dim rs As _Recordset = DbAux

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Consulta = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, DbAux, Consulta)

                Consulta = String.Empty

                ' A code that exists but lacks the seller flag gives zero rows and is rejected
                ' here like an unknown code.
                If rs.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Vendedor.Text = rs.Fields("DS_ENTIDADE").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                End If

                rs.Close()
                DbAux = Nothing
                rs = Nothing

            Else
                ' Empty or non-numeric text clears the seller description and is accepted without
                ' a lookup.
                lbl_Vendedor.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception
            ' As in the other lookups, the recordset is released before the error is reported and
            ' the focus is held in the field.
            Fechar_Recordset(DbAux)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

#End Region

#End Region

End Class
