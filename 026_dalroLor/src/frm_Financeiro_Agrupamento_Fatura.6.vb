' Event handlers for a form that selects receivable titles and groups them into one invoice. Two
' date ranges (issue dates and a second range) are validated as pairs: filling one end copies it
' into the other, and the final date is checked against the initial one. The payment form and
' agreement code boxes are looked up in the database through ADODB recordsets. "All" and "None"
' flip the X_AGRUPAR flag in a per-user temporary table and reload the grid through Carrega_Grid.
' The execute button checks for overdue invoices before calling Agrupa_Titulos. Every handler
' reports through frm_Principal's status bar and ErrorProvider and uses globals from Variaveis
' such as the user and company codes.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds report options that select installments by a list of their own codes rather than by
    ''' title. The input holds title codes joined with '#', so "12#15" becomes {"12","15"}. Each
    ''' TituloReceberParcela whose CodigoTituloReceber, converted to text, is in that array
    ''' contributes its Codigo. An empty input splits into a single empty entry.
    ''' </summary>
    Private Function ObterOpcaoesRelatorio(codigosLancamentoAgrupado As String) As Opcoes_Relatorio
        Dim banco As BancoContexto = IoC.Kernel.Get(Of BancoContexto)()
        Dim codigos As String() = codigosLancamentoAgrupado.Split("#"c)
        Dim parcelas As IQueryable(Of Mivorio.Empresarial.BD.Tabelas.TituloReceberParcela) = banco.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.TituloReceberParcela)(Function(x) codigos.Contains(CStr(x.CodigoTituloReceber)))
        ' This is a deferred LINQ query, so no database rows are read here; it runs only when
        ' listaIdsParcelas is enumerated by whoever consumes the options.
        Dim listaParcelas As IEnumerable(Of Integer) = (From x In parcelas Select x.Codigo)

        Return New Opcoes_Relatorio With {
                                            .DadosBoleto = New DadosBoleto With {
                                                .TipoCodigoBuscaParcela = TipoCodigoBuscaParcela.ListaCodigoParcela,
                                                .listaIdsParcelas = listaParcelas
                                            }
                                         }
    End Function

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click

        Try

            ' Instead of closing directly, this sends the keystroke configured in
            ' Variaveis.Cd_Sair, written in SendKeys brace notation, so exiting goes through
            ' whatever handling the form gives that key.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception

            ' Every handler in this form reports errors the same way: the exception text plus the
            ' name of the running method and the form name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Todos.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Títulos."

            ' Yields to the message loop so the status text can repaint before the blocking UPDATE
            ' and grid reload.
            Application.DoEvents()

            Application.DoEvents()

            ' Only the current user's rows are flagged. The temporary table is filtered by
            ' CD_USUARIO, so other users' selections are untouched.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_BOLETOS_AGRUPADOS SET X_AGRUPAR = 1 WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            ' Reloads the grid with rows that have a positive entry code and a positive balance
            ' for this user, so the new flags show on screen.
            Carrega_Grid(False, "(CD_LANCAMENTO > 0) AND (VL_SALDO > 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Nenhum.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Títulos."

            Application.DoEvents()

            ' Same as btn_Todos but clears the flag. The grid reload below uses the identical
            ' filter.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_BOLETOS_AGRUPADOS SET X_AGRUPAR = 0 WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Carrega_Grid(False, "(CD_LANCAMENTO > 0) AND (VL_SALDO > 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtInicial_Emissao.GotFocus

        ' ComFocus receives the hint text for the focused field, and SemFocus is its counterpart
        ' on LostFocus. Every input box in this form follows this pair.
        Procedures.ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtInicial_Emissao.LostFocus

        Procedures.SemFocus(Me, txt_DtInicial_Emissao, 1)

    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress

        ' Replaces the typed character with the result of Funcoes.Numeros for its code. The same
        ' filter is used on every typed field in this form.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' The issue-date range is validated as a pair. A blank initial date also blanks the final
    ''' date, and a filled one either seeds the final date or triggers the range check.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating

        Try

            If Trim(txt_DtInicial_Emissao.Text) <> "" Then

                ' Format_Data both formats the text in the box and reports validity. A False
                ' result cancels validation so focus stays on the bad date.
                If Not Funcoes.Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If

                ' With no final date, the range collapses to a single day by copying the initial
                ' date.
                If Trim(txt_DtFinal_Emissao.Text) = "" Then

                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text

                Else

                    ' When both ends are set, the final date's handler runs the order check and
                    ' sets the error icons. The exit stops the icon clearing below from erasing a
                    ' range error just raised there.
                    Call txt_DtFinal_Emissao_Validating(Me, e)

                    Exit Sub

                End If

            Else

                txt_DtFinal_Emissao.Text = ""

            End If

            ' Reached only when the final date was blank or was just filled from the initial date,
            ' so both error icons are cleared.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinal_Emissao.GotFocus

        Procedures.ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)

    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinal_Emissao.LostFocus

        Procedures.SemFocus(Me, txt_DtFinal_Emissao, 1)

    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the final issue date and compares it with the initial date, filling the initial
    ''' date from it when that one is blank.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating

        Try

            If Trim(txt_DtFinal_Emissao.Text) <> "" Then

                If Not Funcoes.Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If

                If Trim(txt_DtInicial_Emissao.Text) = "" Then

                    txt_DtInicial_Emissao.Text = txt_DtFinal_Emissao.Text

                End If

                ' For example, a final date one day before the initial date puts the error icon on
                ' the final box. e.Cancel is not set here, so the user can still leave the field.
                If CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' A blank final date is refilled from the initial date, or stays blank when the
                ' initial date is blank too.
                If Not IsDate(txt_DtFinal_Emissao.Text) Then

                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text

                End If

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' AndAlso calls Existe_Fatura_Vencida only when grouping of overdue invoices is not
        ' allowed. If that check finds an overdue invoice, nothing is grouped.
        If X_Permitir_Agrupar_Fatura_Vencida = False AndAlso Existe_Fatura_Vencida() Then
            Return
        End If

        Agrupa_Titulos()
    End Sub


    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.GotFocus

        Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.LostFocus

        Procedures.SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' Pressing the key configured as Variaveis.Cd_Campo_Pesq opens the payment form
            ' search, just like clicking its button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_FrPagto_Click(sender, e)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            ' Text equal to Variaveis.txt_DescCampo skips the lookup entirely. The agreement box
            ' uses the same guard.
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text, including blank, clears the description and the error without
            ' touching the database.
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                Application.DoEvents()

                Dim Rst_Tabela_Aux As New ADODB.Recordset

                With Rst_Tabela_Aux
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed so RecordCount below returns the real row
                    ' count; ADODB server-side forward-only cursors report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim Sql_Aux As String

                ' With validarFiliaisCarteiraPagamento set, the SQL comes from
                ' Funcoes.ValidarFiliaisFormaPagamento. Otherwise only an active payment form with
                ' this code matches.
                If validarFiliaisCarteiraPagamento Then
                    Sql_Aux = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    Sql_Aux = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Tabela_Aux, Sql_Aux)

                Sql_Aux = String.Empty

                ' No match shows an error and cancels validation, keeping focus on the box. A
                ' match shows the DS_FORMA_PAGAMENTO description in lbl_FrPagto.
                If Rst_Tabela_Aux.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else
                    lbl_FrPagto.Text = Rst_Tabela_Aux.Fields("DS_FORMA_PAGAMENTO").Value

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Closed on both branches. An exception thrown earlier skips this and goes
                ' straight to Trata_Erros.
                Rst_Tabela_Aux.Close()

                Rst_Tabela_Aux = Nothing

            Else
                lbl_FrPagto.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FrPagto.Click

        Try

            ' Tells the shared search form which caller opened it. The "_FrPagto" suffix
            ' distinguishes this search from the agreement search, which sets plain Me.Name.
            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtInicial.GotFocus

        Procedures.ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtInicial.LostFocus

        Procedures.SemFocus(Me, txt_DtInicial, 1)

    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same pairing rules as the issue-date range, applied to txt_DtInicial and txt_DtFinal. A
    ''' blank initial date blanks the final date.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If Trim(txt_DtInicial.Text) <> "" Then

                If Not Funcoes.Format_Data(txt_DtInicial, txt_DtInicial.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If

                If Trim(txt_DtFinal.Text) = "" Then

                    txt_DtFinal.Text = txt_DtInicial.Text

                Else

                    ' Hands the order check to the final date's handler and exits so its error
                    ' icon is not cleared here.
                    Call txt_DtFinal_Validating(Me, e)

                    Exit Sub

                End If

            Else

                txt_DtFinal.Text = ""

            End If

            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinal.GotFocus

        Procedures.ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinal.LostFocus

        Procedures.SemFocus(Me, txt_DtFinal, 1)

    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Range check for the second date pair. It has the same fill-in and ordering behaviour as the
    ''' issue dates, and a reversed range shows an icon without cancelling validation.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If Trim(txt_DtFinal.Text) <> "" Then

                If Not Funcoes.Format_Data(txt_DtFinal, txt_DtFinal.Text) Then

                    e.Cancel = True

                    Exit Sub

                End If

                If Trim(txt_DtInicial.Text) = "" Then

                    txt_DtInicial.Text = txt_DtFinal.Text

                End If

                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' A blank final date is refilled from the initial date, so clearing only the final
                ' box does not leave an open range.
                If Not IsDate(txt_DtFinal.Text) Then

                    txt_DtFinal.Text = txt_DtInicial.Text

                End If

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Convenio.GotFocus

        Procedures.ComFocus(Me, txt_Convenio, "Código da Convênio.", 0)

    End Sub

    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Convenio.LostFocus

        Procedures.SemFocus(Me, txt_Convenio, 1)

    End Sub

    Private Sub txt_Convenio_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Convenio.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Convenio_Click(sender, e)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Convenio.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A blank code clears the description and the nosso número start and shows the required-field
    ''' icon. It does not cancel, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_Convenio_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating

        Try

            If txt_Convenio.Text = "" Then
                lbl_Convenio.Text = ""

                txt_NrNosso_Numero.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If txt_Convenio.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Convenio.Text) Then

                Dim Rst_Nosso_Numero As New ADODB.Recordset
                Dim Sql_Aux As String = ""

                With Rst_Nosso_Numero
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only active agreements of the current company's account match. ISNULL turns
                    ' a missing start number into 0, so the text box gets "0" rather than a
                    ' database null.
                    Sql_Aux = "SELECT DS_CONVENIO, ISNULL(NR_NOSSO_NUMERO_INI, 0) AS NR_NOSSO_NUMERO_INI " &
                        "FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = " & txt_Convenio.Text &
                        " AND (CD_EMPRESA_CONTA_CORRENTE = " & Variaveis.Codigo_Empresa & ") AND (X_ATIVO = 1)"

                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Nosso_Numero, Sql_Aux)

                    Sql_Aux = String.Empty

                    ' RecordCount is reliable here because of the client-side cursor set above.
                    ' Zero rows cancel validation and keep focus on the code.
                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Convenio.Text = .Fields("DS_CONVENIO").Value

                        ' Seeds the nosso número box with the agreement's starting number whenever
                        ' a valid code is entered, overwriting any value typed earlier.
                        txt_NrNosso_Numero.Text = .Fields("NR_NOSSO_NUMERO_INI").Value

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_Nosso_Numero = Nothing
                End With
            Else
                ' Non-numeric text is treated like a blank code: both dependent fields are cleared
                ' and the required icon is shown without cancelling.
                lbl_Convenio.Text = ""

                txt_NrNosso_Numero.Text = ""

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Convenio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Convenio.Click

        Try

            ' Uses the plain form name, unlike the payment form search, so the shared search can
            ' tell the two callers apart.
            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrCopias_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrCopias.GotFocus

        ' Focus hint and numeric filter for the number of copies to print. This box has no
        ' Validating handler, so an empty value is not checked here.
        Procedures.ComFocus(Me, txt_NrCopias, "Número de Cópias a Imprimir.", 0)

    End Sub

    Private Sub txt_NrCopias_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrCopias.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrCopias_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrCopias.LostFocus

        Procedures.SemFocus(Me, txt_NrCopias, 1)

    End Sub

End Class
