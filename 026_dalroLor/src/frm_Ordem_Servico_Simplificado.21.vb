' Field-level behaviour for a simplified service order form: each input box gets focus hooks,
' keystroke filtering and, for coded fields, a Validating handler that looks the code up in the
' database and fills the matching description label. Lookups follow one pattern: a caller tag goes
' into Variaveis.frm_Nome, then a shared search form opens, from a button or from the key held in
' Variaveis.Cd_Campo_Pesq. Database reads use a client-side ADODB recordset on ConexaoBd.CnBanco
' opened through Procedures.Abrir_RecordSet. Errors go to Procedures.Trata_Erros with the
' handler's name. A code typed in txt_Codigo either loads that order through Localizar or resets
' the form through Novo.
Imports System.ComponentModel

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the payment-method lookup, then validates the chosen method and recomputes the
    ''' discount. If validation throws ValidarFormaPagamentoExcecao, the discount fields keep their
    ''' old values, because the reset comes after the validation call.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs)

        Try

            ' Each lookup on this form writes a different suffix into the shared
            ' Variaveis.frm_Nome before opening frm_PesqPadrao, so the same search form is reached
            ' with a tag for this field.
            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            ValidarRegrasFormaPagamento()

            ' Both discount boxes are zeroed before the recalculation below, so a discount entered
            ' under the previous payment method is not carried over.
            Me.txt_PrDesconto.Text = 0
            Me.txt_VlDesconto.Text = 0

            Me.Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)

        Catch ex As Mivorio.Empresarial.Entities.Excecoes.ValidarFormaPagamentoExcecao

            ' A validation failure is shown as an informational message, the payment-method box is
            ' flagged as required and its description label is blanked, so no stale description
            ' stays beside an invalid code.
            MsgBox(ex.Message, vbInformation, "Mivorio Empresarial")
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Me.lbl_FrPagto.Text = ""

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus

        Procedures.ComFocus(Me, Me.txt_Marca, "Código da Marca.", 1)

    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus

        Procedures.SemFocus(Me, Me.txt_Marca, 1)

    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress

        ' The typed character goes to Funcoes.Numeros as an integer code, and the result is turned
        ' back into a char that replaces the keystroke. The same filter is used on every numeric
        ' box in this form.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown

        Try

            ' Pressing the key configured in Variaveis.Cd_Campo_Pesq opens the same lookup as the
            ' button, so the user can search without leaving the keyboard.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Marca_Click(sender, e)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resolves a typed brand code to its description. A numeric code that matches no row cancels
    ''' validation and keeps focus in the box. Non-numeric or empty text clears the label and the
    ''' error indicator without querying.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Marca.Validating

        Try

            ' When the box holds the value in Variaveis.txt_DescCampo, validation stops here,
            ' leaving the label and error indicator unchanged.
            If txt_Marca.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Marca.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."

                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                Application.DoEvents()

                Dim RsTemp As New ADODB.Recordset

                With RsTemp

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed for RecordCount below to hold the real row
                    ' count, because ADO may report -1 for server-side cursors.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only active brands (X_ATIVO = 1) are accepted here. An inactive code gets
                    ' the same "no record" error as a missing one.
                    Dim Sql As String = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, RsTemp, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Setting Cancel keeps focus in txt_Marca until a valid code is entered or
                        ' the box is emptied.
                        e.Cancel = True

                    Else

                        lbl_Marca.Text = .Fields("DS_MARCA").Value

                        ' An empty message clears any error icon left on the box by an earlier
                        ' failed lookup.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                RsTemp = Nothing

            Else

                lbl_Marca.Text = ""

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As EventArgs)

        Try

            Variaveis.frm_Nome = Me.Name & "_Marca"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Modelo.GotFocus

        Procedures.ComFocus(Me, Me.txt_Modelo, "Código do Modelo.", 1)

    End Sub

    Private Sub txt_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Modelo.LostFocus

        Procedures.SemFocus(Me, Me.txt_Modelo, 1)

    End Sub

    Private Sub txt_Modelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Modelo.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Modelo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Modelo.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Modelo_Click(sender, e)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same lookup pattern as the brand field, against the model table. Unlike the brand query, no
    ''' active flag is filtered, so any stored model code resolves.
    ''' </summary>
    Private Sub txt_Modelo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Modelo.Validating

        Try

            If txt_Modelo.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Modelo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo."

                Application.DoEvents()

                Dim RsTemp As New ADODB.Recordset

                With RsTemp

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For example, typing 15 produces a query for CD_MODELO = 15, and the first
                    ' row's DS_MODELO fills lbl_Modelo.
                    Dim Sql As String = "SELECT DS_MODELO FROM DBO.TBL_MATERIAIS_MODELO WHERE CD_MODELO = " & txt_Modelo.Text

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, RsTemp, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Modelo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Modelo.Text = .Fields("DS_MODELO").Value

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Modelo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                RsTemp = Nothing

            Else

                lbl_Modelo.Text = ""

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Modelo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Modelo_Click(sender As Object, e As EventArgs)

        Try

            Variaveis.frm_Nome = Me.Name & "_Modelo"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Modelo", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub cmb_Enviar_GotFocus(sender As Object, e As EventArgs) Handles cmb_Enviar.GotFocus

        Procedures.ComFocus(Me, Me.cmb_Enviar, "Enviar Orçamento.", 0)

    End Sub

    Private Sub cmb_Enviar_LostFocus(sender As Object, e As EventArgs) Handles cmb_Enviar.LostFocus

        Procedures.SemFocus(Me, Me.cmb_Enviar, 1)

    End Sub

    Private Sub txt_NrSerie_GotFocus(sender As Object, e As EventArgs) Handles txt_NrSerie.GotFocus

        Procedures.ComFocus(Me, Me.txt_NrSerie, "Código/Número de Série.", 1)

    End Sub

    Private Sub txt_NrSerie_LostFocus(sender As Object, e As EventArgs) Handles txt_NrSerie.LostFocus

        Procedures.SemFocus(Me, Me.txt_NrSerie, 1)

    End Sub

    Private Sub txt_NrSerie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrSerie.KeyPress

        ' Text fields pass each keystroke through Funcoes.Letras, with False as the second
        ' argument, instead of the numeric filter.
        e.KeyChar = (Funcoes.Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_NrTelefone_GotFocus(sender As Object, e As EventArgs) Handles txt_NrTelefone.GotFocus

        Procedures.ComFocus(Me, Me.txt_NrTelefone, "Número de Telefone para Contato.", 1)

    End Sub

    Private Sub txt_NrTelefone_LostFocus(sender As Object, e As EventArgs) Handles txt_NrTelefone.LostFocus

        Procedures.SemFocus(Me, Me.txt_NrTelefone, 1)

    End Sub

    Private Sub txt_NrTelefone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrTelefone.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Normalises the phone number by stripping hyphens and re-inserting one after the fourth
    ''' digit. Fewer than 8 characters is rejected and keeps focus. Lengths 9, 10 and over 11 are
    ''' left as typed, and the error indicator is not changed.
    ''' </summary>
    Private Sub txt_NrTelefone_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrTelefone.Validating

        Try

            If txt_NrTelefone.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            ElseIf Len(Me.txt_NrTelefone.Text & Space(0)) > 0 Then

                Me.txt_NrTelefone.Text = Replace(Me.txt_NrTelefone.Text & Space(0), "-", "")

                If Len(Me.txt_NrTelefone.Text & Space(0)) < 8 Then

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrTelefone, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                ElseIf Len(Me.txt_NrTelefone.Text & Space(0)) = 8 Then

                    ' Eight characters are split 4+4, so "12345678" becomes "1234-5678". Mid's
                    ' length of 8 only asks for more than remains, which is harmless.
                    Me.txt_NrTelefone.Text = Mid(Me.txt_NrTelefone.Text & Space(0), 1, 4) & "-" & Mid(Me.txt_NrTelefone.Text & Space(0), 5, 8)

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrTelefone, "", ErrorIconAlignment.MiddleLeft)

                ElseIf Len(Me.txt_NrTelefone.Text & Space(0)) = 11 Then

                    ' Eleven characters are split 4+7, so "11987654321" becomes "1198-7654321".
                    Me.txt_NrTelefone.Text = Mid(Me.txt_NrTelefone.Text & Space(0), 1, 4) & "-" & Mid(Me.txt_NrTelefone.Text & Space(0), 5, 11)

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrTelefone, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' An empty box is allowed, and any earlier phone error is cleared.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrTelefone, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Contato_GotFocus(sender As Object, e As EventArgs) Handles txt_Contato.GotFocus

        Procedures.ComFocus(Me, Me.txt_Contato, "Nome para Contato.", 1)

    End Sub

    Private Sub txt_Contato_LostFocus(sender As Object, e As EventArgs) Handles txt_Contato.LostFocus

        Procedures.SemFocus(Me, Me.txt_Contato, 1)

    End Sub

    Private Sub txt_Contato_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Contato.KeyPress

        e.KeyChar = (Funcoes.Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_Contato_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Contato.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Contato_Click(sender, e)

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub lbl_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles lbl_Equipamento.GotFocus

        Procedures.ComFocus(Me, Me.lbl_Equipamento, "Nome do Equipamento.", 1)

    End Sub

    Private Sub lbl_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles lbl_Equipamento.LostFocus

        Procedures.SemFocus(Me, Me.lbl_Equipamento, 1)

    End Sub

    Private Sub lbl_Equipamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lbl_Equipamento.KeyPress

        e.KeyChar = (Funcoes.Letras(e.KeyChar, False))

    End Sub

    Private Sub lbl_Cliente_GotFocus(sender As Object, e As EventArgs) Handles lbl_Cliente.GotFocus

        Procedures.ComFocus(Me, Me.txt_Cliente_Digitado, "Nome do Cliente.", 1)

    End Sub

    Private Sub lbl_Cliente_LostFocus(sender As Object, e As EventArgs) Handles lbl_Cliente.LostFocus

        Procedures.SemFocus(Me, Me.txt_Cliente_Digitado, 1)

    End Sub

    Private Sub lbl_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lbl_Cliente.KeyPress

        e.KeyChar = (Funcoes.Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus

        Procedures.ComFocus(Me, Me.txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        Procedures.SemFocus(Me, Me.txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Resolves a typed code to a service order, by order number or by the barcode Funcoes.EAN13
    ''' derives from it. The query is limited to permitted statuses and, for a logged-in user, to
    ''' the current company. The current branch is added too unless the user is an administrator.
    ''' The first match loads through Localizar. No match shows a message and resets the form with
    ''' Novo(0).
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try


            If txt_Codigo.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Codigo.Text) Then

                Dim RsTemp_Ordens As New ADODB.Recordset

                Dim Sql As String

                Dim str_Situacoes_Permitidas_Ordem_Servico As String = Funcoes.Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()

                ' The status filter is wrapped as " AND (...)" only when it has content. A blank
                ' filter adds no condition.
                If Trim(str_Situacoes_Permitidas_Ordem_Servico) <> "" Then
                    str_Situacoes_Permitidas_Ordem_Servico = " AND (" + str_Situacoes_Permitidas_Ordem_Servico + ")"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                Application.DoEvents()

                With RsTemp_Ordens

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' A user code of 0 builds the query without company or branch restrictions.
                    ' Any other code loads the user from the repository to decide on the branch
                    ' filter.
                    If Variaveis.Codigo_Usuario = 0 Then

                        Sql = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE ((CD_ORDEM = " & txt_Codigo.Text & ") OR (CD_ORDEM_CODBARRA = '" & Funcoes.EAN13(txt_Codigo.Text) & "')) " & str_Situacoes_Permitidas_Ordem_Servico

                    Else

                        Dim Usuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Repositorio)

                        Dim objUsuarioLogado As Mivorio.Empresarial.Entities.Usuarios.Usuario = Usuario.ObterUsuario(Integer.Parse(CStr(Variaveis.Codigo_Usuario)))

                        ' Placeholders: {0} is the typed order number, {1} the barcode derived
                        ' from it, {2} the current company, and {3} either nothing for
                        ' administrators or the current branch condition. The status filter is
                        ' appended after formatting.
                        Sql = String.Format("SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE ((CD_ORDEM = {0}) OR (CD_ORDEM_CODBARRA = '{1}')) AND (CD_EMPRESA = {2}) {3}", txt_Codigo.Text, Funcoes.EAN13(txt_Codigo.Text), Variaveis.Codigo_Empresa, If(objUsuarioLogado.Administrador, "", $"AND (CD_FILIAL = {Variaveis.Codigo_Filial})")) & str_Situacoes_Permitidas_Ordem_Servico
                    End If

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, RsTemp_Ordens, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then

                        ' With several matches (for example, one by number and another by
                        ' barcode), only the first row's CD_ORDEM is used. It is stored in
                        ' Variaveis.Codigo_Pesquisado for Localizar to load.
                        Variaveis.Codigo_Pesquisado = .Fields("CD_ORDEM").Value

                        Me.Localizar()

                    Else

                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)

                        ' Focus is only requested when the box is enabled, since focusing a
                        ' disabled control does nothing.
                        If Me.txt_Codigo.Enabled Then

                            Me.txt_Codigo.Focus()

                        End If

                        Me.txt_Codigo.Text = ""

                        ' The typed code is cleared before Novo(0), so the blank form starts
                        ' without the failed search value.
                        Me.Novo(0)

                    End If

                    .Close()

                End With

                RsTemp_Ordens = Nothing

            End If

            ' The status resets to "Pronto." whether or not a query ran, but not when an exception
            ' reaches the handler below.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history opens only when txt_Codigo holds a numeric order code. Here frm_Nome
        ' gets the plain form name, with no field suffix.
        If IsNumeric(Me.txt_Codigo.Text) Then

            Variaveis.frm_Nome = Me.Name

            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click

        ' Costs open only when lbl_Cod shows a numeric code. The caller is recorded in
        ' Variaveis.frm_Chamou rather than frm_Nome, before the detail form opens with 0.
        If IsNumeric(Me.lbl_Cod.Text) Then

            Variaveis.frm_Chamou = Me.Name

            Procedures.Centra_Detalhamento(frm_Custos_Desdobramentos, 0L)

        End If

    End Sub

    Private Sub txt_Ano_Fabricacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Ano_Fabricacao.GotFocus

        Procedures.ComFocus(Me, Me.txt_Ano_Fabricacao, "Ano de Fabricação.", 1)

    End Sub

    Private Sub txt_Ano_Fabricacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Ano_Fabricacao.LostFocus

        Procedures.SemFocus(Me, Me.txt_Ano_Fabricacao, 1)

    End Sub

    Private Sub txt_Ano_Fabricacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ano_Fabricacao.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Ano_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Ano_Modelo.GotFocus

        Procedures.ComFocus(Me, Me.txt_Ano_Modelo, "Ano Modelo Fabricação.", 1)

    End Sub

    Private Sub txt_Ano_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Ano_Modelo.LostFocus

        Procedures.SemFocus(Me, Me.txt_Ano_Modelo, 1)

    End Sub

    Private Sub txt_Ano_Modelo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ano_Modelo.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrPlaca_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPlaca.GotFocus

        Procedures.ComFocus(Me, Me.txt_NrPlaca, "Número da Placa.", 1)

    End Sub

    Private Sub txt_NrPlaca_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPlaca.LostFocus

        Procedures.SemFocus(Me, Me.txt_NrPlaca, 1)

    End Sub

    Private Sub txt_NrPlaca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPlaca.KeyPress

        e.KeyChar = (Funcoes.Letras(e.KeyChar, False))

    End Sub

End Class
