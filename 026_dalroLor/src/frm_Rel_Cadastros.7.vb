' Gives the report form's numeric code fields their behaviour. Keystrokes pass through Numeros. In
' fields that handle KeyDown, the Cd_Campo_Pesq key opens a search form. On Validating, the typed
' code is checked against its table and the description is shown in the matching label. Each
' lookup opens an ADODB recordset on CnBanco through Abrir_RecordSet and closes it in a Finally,
' sets or clears an icon on frm_Principal.ErrorProvider, and cancels validation when no row
' matches. The search buttons share state with the search forms through frm_Nome, set before
' Centra_Pesquisa, and for ed_Filial the result is read back from codigos_Pesquisados. The
' Validating, KeyDown and Click handlers pass exceptions to Trata_Erros with the handler's name,
' and btn_Abrir_Programa opens frm_Formularios on this form's code from TBL_FORMULARIOS.
Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empty text used both to blank a description label and, passed to Provider_Erro, as the
    ''' message where a field has no error to show.
    ''' </summary>
    Private Const Vazio As String = ""

#Region "Filial"
    ''' <summary>
    ''' Replaces each typed character with the character whose code Numeros returns for the typed
    ''' one's code, so whatever Numeros maps a key to is what reaches the box; every code field in
    ''' this form uses the same filter.
    ''' </summary>
    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed code to DS_FILIAL within the current Codigo_Empresa, with four outcomes:
    ''' text equal to txt_DescCampo exits with nothing changed; numeric text with a match fills
    ''' lbl_Filial and clears the icon; numeric text without a match shows an icon and sets
    ''' e.Cancel, which keeps focus in the box; any other text takes the Else branch.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try

            ' Exits before any query, so the label and error icon keep whatever an earlier
            ' validation left on them.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric gates the query: "12" runs it, while "12a" takes the Else branch.
            If IsNumeric(ed_Filial.Text) Then
                ' The status text is set and DoEvents pumps pending messages so the bar repaints
                ' before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim RsProduto As New ADODB.Recordset
                Dim Sql As String

                With RsProduto
                    .ActiveConnection = CnBanco
                    ' The client-side cursor is what makes RecordCount below a real row count; a
                    ' server-side forward-only cursor can report -1, which would skip the = 0 test
                    ' and read Fields from an empty set.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The code is concatenated into the SQL text after passing IsNumeric; the
                    ' company filter limits matches to rows of Codigo_Empresa.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Try
                    ' If Abrir_RecordSet throws, the Finally still closes the recordset and the
                    ' outer Catch reports the error, and in that case validation is not cancelled.
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                    Sql = String.Empty

                    ' Zero rows means no branch with this code for this company, e.g. typing 7
                    ' when no row has CD_FILIAL 7 and the current CD_EMPRESA.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Reads the first row; if several rows match, only the first description
                        ' is shown.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, Vazio, ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    ' Runs after a match, a miss or an exception alike, so the recordset does not
                    ' stay open past this handler.
                    Fechar_Recordset(RsProduto)
                    End Try
                    RsProduto = Nothing
                End With

            Else
                ' Empty or non-numeric text clears the description and any error icon set by an
                ' earlier failed lookup.
                lbl_Filial.Text = Vazio
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            ' Errors are not rethrown: Trata_Erros gets the message plus the handler name, and
            ' e.Cancel keeps whatever value it had when the exception was raised.
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the key pressed equals Cd_Campo_Pesq the button handler is called directly, with the
    ''' key event args passed as its EventArgs.
    ''' </summary>
    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is shared state set before the search form opens; here it is the first 14
            ' characters of the form name (a 17-character name such as frm_Rel_Cadastros gives
            ' frm_Rel_Cadast), while the other buttons append a suffix to the first 17.
            frm_Nome = Mid(Me.Name, 1, 14)

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            ' Runs once Centra_Pesquisa returns and copies codigos_Pesquisados into the box as it
            ' stands then; the new text is only validated when focus later leaves the box.
            ed_Filial.Text = codigos_Pesquisados

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Regiao"
    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        ' ComFocus shows the field's hint text, and SemFocus on LostFocus is called with the same
        ' last argument, 1.
        Call ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub

    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        Call SemFocus(Me, txt_Regiao, 1)
    End Sub

    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Regiao_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same pattern as the branch lookup, but TBL_REGIAO is searched by code alone with no company
    ''' filter, and a match fills lbl_Regiao with DS_REGIAO.
    ''' </summary>
    Private Sub txt_Regiao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating
        Try

            If txt_Regiao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Regiao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                Application.DoEvents()

                Dim RsProduto As New ADODB.Recordset
                Dim Sql As String

                With RsProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' CD_REGIAO is selected too, but only DS_REGIAO is read below.
                    Sql = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = " & txt_Regiao.Text
                    Try
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, Vazio, ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(RsProduto)
                    End Try
                    RsProduto = Nothing
                End With

            Else
                lbl_Regiao.Text = Vazio
                Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Regiao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click
        Try
            ' Unlike the other buttons, frm_Nome is a fixed string rather than built from Me.Name,
            ' and nothing is copied back into txt_Regiao after the search returns.
            frm_Nome = "frm_Rel_Cadastros_Entidades_Regiao"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finds this form's row in TBL_FORMULARIOS by DS_NOMEFORM and opens frm_Formularios on that
    ''' code, or warns when none is found.
    ''' </summary>
    Private Sub btn_Abrir_Programa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Abrir_Programa.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            Application.DoEvents()

            ' Busca_Campo_Tabela returns CD_FORMULARIO as a string; Me.Name is quoted as a literal
            ' in the filter.
            Dim Cd_Form As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Me.Name & "'", "", "")

            ' Any non-numeric result becomes 0, so the test below falls through to the warning.
            If Not IsNumeric(Cd_Form) Then Cd_Form = 0

            ' Cd_Form is a String compared with a number, so the comparison is numeric: "12" gives
            ' 12 > 0 and opens the form, while "0" shows the message.
            If Cd_Form > 0 Then
                ' Codigo_Pesquisado and frm_Nome are set before CentraMDIFilho, so they are
                ' already in place when frm_Formularios opens as a child of frm_Principal.
                Codigo_Pesquisado = Cd_Form
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Formularios, 8)
            Else
                MsgBox("Programa não Encontrado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Transportador"
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts only entities with X_Transportador = 1, narrowed further by the clause from
    ''' Get_Filtro_Entidade_Filial, and shows DS_ENTIDADE on a match.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try

            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim RsProduto As New ADODB.Recordset
                Dim Sql As String

                With RsProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Get_Filtro_Entidade_Filial(Me) is appended straight after "X_Transportador =
                    ' 1", so whatever it returns has to read as a continuation of the WHERE
                    ' clause.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_Transportador = 1" & Get_Filtro_Entidade_Filial(Me)
                    Try
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, Vazio, ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(RsProduto)
                    End Try
                    RsProduto = Nothing
                End With

            Else
                lbl_Transportador.Text = Vazio
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            ' The caller name is the first 17 characters of the form name plus "_Transportador";
            ' Mid returns the whole name when it is shorter than 17.
            frm_Nome = Mid(Me.Name, 1, 17) & "_Transportador"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the code against the carteira table, with the query chosen by
    ''' validarFiliaisCarteiraPagamento; either query has to return a DS_CARTEIRA column, since that
    ''' is what a match reads.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim RsProduto As New ADODB.Recordset

                ' Set up without a With block because the SQL is chosen between these steps; the
                ' client cursor is still what RecordCount below relies on.
                RsProduto.ActiveConnection = CnBanco
                RsProduto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql As String

                If validarFiliaisCarteiraPagamento Then
                    ' CInt runs only after IsNumeric passed, but IsNumeric also accepts values
                    ' CInt cannot hold, such as 99999999999; that overflow goes to the outer
                    ' Catch, with no icon and no cancel.
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    ' Without the flag, only rows with X_ATIVO = 1 count, so an inactive code
                    ' reports as not found.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Try
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                Sql = String.Empty

                If RsProduto.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = RsProduto.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, Vazio, ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                Fechar_Recordset(RsProduto)
                End Try
                RsProduto = Nothing

            Else
                lbl_Carteira.Text = Vazio
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The caller name is the first 17 characters of the form name plus "_Carteira";
            ' nothing is written back to txt_Carteira after the search.
            frm_Nome = Mid(Me.Name, 1, 17) & "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Vendedor que Indicou Venda"
    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        ' ComFocus gets 0 as its last argument here, while SemFocus below and the other fields'
        ' ComFocus calls pass 1.
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Indicador_Venda_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up any entity by code, with neither the transporter flag nor the branch filter used by
    ''' the transporter lookup, and shows DS_ENTIDADE in lbl_Vendedor_Indicador_Venda.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Try

            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim RsProduto As New ADODB.Recordset
                Dim Sql As String

                With RsProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                    Try
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, Vazio, ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(RsProduto)
                    End Try
                    RsProduto = Nothing
                End With

            Else
                ' As with the branch field, the label and any earlier error icon are cleared
                ' here.
                lbl_Vendedor_Indicador_Venda.Text = Vazio
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Indicador_Venda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor_Indicador_Venda.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 17) & "_Vendedor_Indicador_Venda"
            ' The caption is written on the same frm_PesqEntidades reference that
            ' btn_Transportador_Click opens, and that handler does not set it, so this caption
            ' stays on the reference.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            ' The key "frm_Vendedor" and the frm_Nome suffix "_Vendedor_Indicador_Venda" identify
            ' this search; the chosen code is not copied back here.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_Origem_Evento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Evento.GotFocus
        Call ComFocus(Me, txt_Origem_Evento, "Código da Origem do Evento.", 1)
    End Sub

    Private Sub txt_Origem_Evento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Evento.LostFocus
        Call SemFocus(Me, txt_Origem_Evento, 1)
    End Sub

    Private Sub txt_Origem_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem_Evento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the code in TBL_ORIGEM_EVENTOS to DS_ORIGEM_EVENTOS with no further filter,
    ''' following the same skip, match, no-match and clear branches as the other fields.
    ''' </summary>
    Private Sub txt_Origem_Evento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Origem_Evento.Validating
        Try

            If txt_Origem_Evento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Origem_Evento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim RsProduto As New ADODB.Recordset
                Dim Sql As String

                With RsProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ORIGEM_EVENTOS FROM DBO.TBL_ORIGEM_EVENTOS WHERE CD_ORIGEM_EVENTOS = " & txt_Origem_Evento.Text
                    Try
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsProduto, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Origem_Evento.Text = .Fields("DS_ORIGEM_EVENTOS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, Vazio, ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(RsProduto)
                    End Try
                    RsProduto = Nothing
                End With

            Else
                lbl_Origem_Evento.Text = Vazio
                Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Status Evento"
    ''' <summary>
    ''' The same focus hint pair as the other code fields, with 1 as the last argument of both
    ''' calls.
    ''' </summary>
    Private Sub txt_Status_Evento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Evento.GotFocus
        Call ComFocus(Me, txt_Status_Evento, "Código do Status do Evento.", 1)
    End Sub

    Private Sub txt_Status_Evento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Evento.LostFocus
        Call SemFocus(Me, txt_Status_Evento, 1)
    End Sub

    Private Sub txt_Status_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Evento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
