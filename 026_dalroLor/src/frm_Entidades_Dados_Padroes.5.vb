' Looks up and validates the default-data fields of an entity form: payment method, carrier, price
' table, freight, currency and company. Carrier, price table, freight, currency and company each
' have the same set of handlers. GotFocus and LostFocus call ComFocus and SemFocus. KeyPress
' passes typed characters through Numeros, and KeyDown opens the field's search when the key
' equals Cd_Campo_Pesq. Validating queries the database over the shared CnBanco connection and
' copies the description into the label beside the box. The search buttons store a caller tag in
' the shared frm_Nome before calling Centra_Pesquisa, and errors in the Validating, KeyDown and
' button handlers go to Trata_Erros.
Imports System.ComponentModel

Partial Public Class frm_Entidades_Dados_Padroes
    Inherits System.Windows.Forms.Form

#Region "Controles"

    ''' <summary>
    ''' Runs when the payment-method box is about to lose focus. A numeric code is looked up and its
    ''' description copied to lbl_Forma_Pagamento. An unknown code marks the box with an error and
    ''' cancels the focus change. Any other text clears the label and the error.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Forma_Pagamento.Validating

        ' Declared before Try so the Catch block can still pass it to Fechar_Recordset if the
        ' query fails partway through.
        Dim Rst As ADODB.Recordset = Nothing
        Try

            ' When the box holds Variaveis.txt_DescCampo, validation is skipped, so the label, the
            ' error icon and e.Cancel all stay as they were.
            If txt_Forma_Pagamento.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' IsNumeric gates the query, so text such as "12a" never reaches the database and goes
            ' to the Else branch instead.
            If IsNumeric(txt_Forma_Pagamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                Application.DoEvents()

                Rst = New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco

                    ' A client-side cursor fetches the whole result, which makes RecordCount below
                    ' a real count. With a server-side forward-only cursor ADO can report -1, and
                    ' the zero test would then miss a nonexistent code.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL As String

                    ' The code is concatenated straight into the WHERE clause, which depends on
                    ' the IsNumeric check above; for code 3 the clause reads "WHERE
                    ' CD_FORMA_PAGAMENTO = 3".
                    SQL = "SELECT DS_FORMA_PAGAMENTO " & _
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                          "WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text

                    ' Abrir_RecordSet receives the handler name and form name together with the
                    ' SQL, and opens Rst with that query.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    ' Zero rows means no record has this code. Setting e.Cancel keeps focus in the
                    ' box until a valid code is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        ' An empty message passed to Provider_Erro is how an earlier error on this
                        ' box gets cleared after a successful lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' On the success path the recordset is closed here; Fechar_Recordset is only
                    ' called from the Catch block.
                    .Close()

                End With

                Rst = Nothing

            Else
                ' Non-numeric text is accepted without a query: the label is blanked and no error
                ' is shown, so this field can be left without a code.
                lbl_Forma_Pagamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst)
            ' The handler name is appended from reflection, e.g. "txt_Forma_Pagamento_Validating",
            ' so the reported error points at the field that failed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Forma_Pagamento_Click(sender As Object, e As EventArgs) Handles btn_Forma_Pagamento.Click

        Try

            ' frm_Nome is assigned first so it already holds this caller's tag (the form name plus
            ' "_FrPagto") when Centra_Pesquisa runs. frm_PesqPadrao is also opened by the freight
            ' and currency buttons with different suffixes.
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus

        ' ComFocus receives the hint text for this box. It is paired with SemFocus in LostFocus,
        ' and both are called with 1 as the last argument.
        ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)

    End Sub

    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus

        SemFocus(Me, txt_Transportador, 1)

    End Sub

    Private Sub txt_Transportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador.KeyDown

        Try

            ' When the pressed key equals Cd_Campo_Pesq, the button handler is called directly, so
            ' the key does exactly what clicking btn_Transportador does. Passing the KeyEventArgs
            ' as EventArgs works because it derives from EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Transportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' The typed character is turned into its code, passed through Numeros, and replaced by the
        ' character for whatever code Numeros returns. Every code box in this file uses the same
        ' line.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup cycle as the payment method, except that the query is limited to entities marked
    ''' as carriers.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador.Validating

        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then

                ' The status text set here is not reset by this handler on any path.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Rst = New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL As String

                    ' Only rows with X_TRANSPORTADOR = 1 qualify, so a valid entity code that is
                    ' not a carrier still gives zero rows and the "no record" error. The text from
                    ' Get_Filtro_Entidade_Filial(Me) is appended directly after "= 1" with no
                    ' separator, so any filter it returns has to bring its own leading space and
                    ' connector.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                          "FROM DBO.TBL_ENTIDADES " & _
                          "WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1" & _
                    Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only DS_ENTIDADE is read. CD_ENTIDADE is selected but not used in this
                        ' handler.
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click

        Try

            ' Carriers use frm_PesqEntidades instead of the generic search, with frm_Nome tagged
            ' "_Transportador" and "frm_Transportador" passed as the second argument.
            frm_Nome = Me.Name & "_Transportador"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus

        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)

    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus

        SemFocus(Me, txt_Tabela_Preco, 1)

    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' Same shortcut as the carrier box: the search key runs the price-table button
                ' handler.
                btn_Tabela_Preco_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' Same Numeros filtering as the carrier box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Price-table lookup, following the same cycle as the fields above.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Tabela_Preco.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Rst = New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL As String

                    ' X_ATIVO = 1 limits the lookup to active tables, so the code of an inactive
                    ' table gets the same "no record" error as a code that does not exist.
                    SQL = "SELECT DS_TABELA_PRECO " & _
                          "FROM DBO.TBL_TABELA_PRECOS " & _
                          "WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 " & _
                          ""

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else
                lbl_Tabela_Preco.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click

        Try

            ' frm_Nome is the bare form name with no suffix, and the second argument is empty. The
            ' dedicated frm_PesqTabela_Preco form is opened, not the generic one.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus

        ComFocus(Me, txt_Frete, "Código do Frete.", 1)

    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus

        SemFocus(Me, txt_Frete, 1)

    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        ' Same character filtering through Numeros as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Frete_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Freight lookup, following the same cycle. On an unknown code the error message lacks the
    ''' final period used by the other fields.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating

        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Frete.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Rst = New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL As String

                    ' Unlike the price-table query, this one has no status or flag filter, so any
                    ' row in TBL_FRETES with the code is accepted.
                    SQL = "SELECT DS_FRETE " & _
                          "FROM DBO.TBL_FRETES " & _
                          "WHERE CD_FRETE = " & txt_Frete.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click

        Try

            ' The generic frm_PesqPadrao is opened with an empty second argument, so the "_Frete"
            ' suffix in frm_Nome is the only part of this call that differs from the other generic
            ' searches.
            frm_Nome = Me.Name & "_Frete"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus

        ' Here the last argument to ComFocus is 0, while LostFocus still calls SemFocus with 1.
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)

    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus

        SemFocus(Me, txt_Moeda, 1)

    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the currency search through the button handler.
                btn_Moeda_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Currency lookup, following the same cycle as the other fields.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating

        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Rst = New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL As String

                    ' The query reads from DBO.SEL_FINANCEIRO_MOEDAS rather than a TBL_ table, and
                    ' filters on the code alone.
                    SQL = "SELECT DS_MOEDA " & _
                          "FROM DBO.SEL_FINANCEIRO_MOEDAS " & _
                          "WHERE CD_MOEDA = " & txt_Moeda.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click

        Try

            frm_Nome = Me.Name & "_Moeda"
            ' Currency also uses frm_PesqPadrao, tagged "_Moeda", with "frm_Financeiro_Moedas" as
            ' the second argument.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus

        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus

        SemFocus(Me, txt_Empresa, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The company field is the only one treated as required. Empty and non-numeric text both get
    ''' an error message instead of being silently cleared.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating

        Dim Rst As ADODB.Recordset = Nothing
        Try

            ' An empty box shows the required-field error and blanks the label. It exits before
            ' e.Cancel is set, so focus is still allowed to leave the box.
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            End If

            ' The txt_DescCampo skip comes after the empty test, so an empty box always gets the
            ' required-field message.
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Rst = New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim SQL As String

                    ' CD_EMPRESA is selected along with the description, but only DS_EMPRESA is
                    ' read below.
                    SQL = "SELECT CD_EMPRESA, DS_EMPRESA " & _
                          "FROM DBO.TBL_EMPRESAS " & _
                          "WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        ' A numeric code with no matching company is the only company case that
                        ' sets e.Cancel and holds focus in the box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst = Nothing

            Else
                ' Non-numeric text gets the same required-field message as an empty box, not the
                ' silent clear used by the other fields. e.Cancel is left unset here as well.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Fechar_Recordset(Rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        Try

            ' frm_Nome is the bare form name, as with the price table. The dedicated
            ' frm_PesqEmpresa form is opened with "frm_Empresa" as the second argument.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
