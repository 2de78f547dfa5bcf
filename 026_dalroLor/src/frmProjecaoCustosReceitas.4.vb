' Implements the lookup-and-validate behaviour of the cost and revenue projection form. Each code
' box (management account, cost centre, work, collaborator) filters keystrokes, opens a search
' form on the search key, and checks its code against the database on Validating, filling a
' description label and setting or clearing an error icon. The validators run ADO queries on the
' shared connection CnBanco and show progress on a status label. Excluir deletes the current item
' or cancels a new entry. It then reloads the grid and totals and resets the entry fields.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports ADODB

Partial Public Class frmProjecaoCustosReceitas
    Inherits System.Windows.Forms.Form

#Region "Valida/Carrega"
    ''' <summary>
    ''' Returns True when the box is non-numeric (nothing is looked up) or when an active account
    ''' exists for this company; a non-empty Mensagem is the only failure signal. For example, code
    ''' 123 with a matching active row fills lblContaGerencial, copies the cost centre code only if
    ''' it is numeric, and its description only if it is not DBNull, then clears the error icon.
    ''' </summary>
    Private Function ValidaContaGerencial() As Boolean
        Dim Mensagem As String = String.Empty
        Dim RecordSet As New Recordset
        Dim sSql As New StringBuilder

        Try

            If IsNumeric(txtContaGerencial.Text) Then
                ' DoEvents lets the status label repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                RecordSet.ActiveConnection = CnBanco
                RecordSet.CursorLocation = CursorLocationEnum.adUseClient

                ' pesquisa CONTA_GERENCIAL
                sSql.Append(
                    $"SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, CD_CONTA_CTB FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = {txtContaGerencial.Text} AND CD_EMPRESA = {Codigo_Empresa} AND X_ATIVO = 1")
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql.ToString)

                sSql.Clear()

                ' RecordCount is only reliable here because the cursor is client-side; a server
                ' cursor could report -1.
                If RecordSet.RecordCount = 0 Then
                    Mensagem = "Nenhum Registro com este Código."
                End If

                ' Only runs when a row was found, so Fields reads the first returned row.
                If Mensagem.Equals("") Then
                    lblContaGerencial.Text = RecordSet.Fields("DS_CONTA_GERENCIAL").Value
                    If IsNumeric(RecordSet.Fields("CD_CENTRO_CUSTO").Value) Then
                        txtCentroCusto.Text = RecordSet.Fields("CD_CENTRO_CUSTO").Value
                    End If
                    If Not IsDBNull(RecordSet.Fields("DS_CENTRO_CUSTO").Value) Then
                        lblCentroCusto.Text = RecordSet.Fields("DS_CENTRO_CUSTO").Value
                    End If
                End If

                RecordSet.Close()
                RecordSet = Nothing

            End If
            ' Also reached for non-numeric input, where Mensagem stays empty and the field is
            ' accepted with its error icon cleared.
            If Mensagem.Equals("") Then
                Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
                Return True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, Mensagem, ErrorIconAlignment.MiddleLeft)
                ' Clearing the label on failure keeps a stale description from showing next to a
                ' code that no longer matches.
                lblContaGerencial.Text = ""
                Return False
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Formats the detail grid's headers: code columns centred, numeric columns right-aligned. The
    ''' percentage column shows NumeroCasasDecimaisPrCusto decimals, so with 4 the value 12.5
    ''' renders as 12.5000 under the standard N format. It also turns off AutoGenerateColumns so
    ''' later rebinding keeps the designed columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("CD_CENTRO_CUSTO").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("CD_CONTA_GERENCIAL").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("NR_PERCENTUAL").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_PERCENTUAL").DefaultCellStyle.Format _
                = $"N{NumeroCasasDecimaisPrCusto}"

            dgv_Detalhamento.Columns("VL_CUSTO").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "LostFocus/KeyDown/Click/Validating"
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As System.EventArgs) Handles txtCentroCusto.GotFocus
        ' ComFocus and SemFocus wrap every code box on entry and exit; the last argument differs
        ' per box (0 here, 1 for work and collaborator).
        ComFocus(Me, txtCentroCusto, "Código do Centro de Custos.", 0)
    End Sub

    Private Sub txtCentroCusto_LostFocus(sender As Object, e As System.EventArgs) Handles txtCentroCusto.LostFocus
        SemFocus(Me, txtCentroCusto, 1)
    End Sub
    Private Sub txtCentroCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCentroCusto.KeyPress
        ' Replaces the typed character with the one whose code Funcoes.Numeros returns for it; the
        ' same mapping is used by the work and collaborator boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCentroCusto.KeyDown
        Try
            ' Cd_Campo_Pesq is the shared search key; pressing it behaves exactly like clicking
            ' the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnCentroDeCusto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCentroCusto_Validating(sender As Object, e As CancelEventArgs) Handles txtCentroCusto.Validating
        Try
            ' The cost centre is required: a blank box gets an error icon and its label is
            ' cleared. Cancel stays False, so focus may still leave the box.
            If String.IsNullOrWhiteSpace(txtCentroCusto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "Código do Centro de Custo é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                lblCentroCusto.Text = ""

                e.Cancel = False
            Else
                ' A non-blank code that fails lookup cancels validation, keeping focus in the box
                ' until a valid code is entered.
                e.Cancel = Not ValidaCentroCusto()
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Succeeds only for a numeric code matching an active cost centre of type 'A' for the current
    ''' company. Any non-numeric text is treated as missing and gets the required-field message.
    ''' Both paths set or clear the error icon, so the caller only needs the returned Boolean.
    ''' </summary>
    Private Function ValidaCentroCusto()
        Try
            If IsNumeric(txtCentroCusto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim RecordSet As New Recordset

                Dim sSql As New StringBuilder

                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql.Append(
                        $"SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {txtCentroCusto.Text} And CD_EMPRESA = {Codigo_Empresa} And X_ATIVO = 1 And X_TIPO_CONTA = 'A' ")
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql.ToString)
                    sSql.Clear()

                    ' On no match the recordset is closed before returning, since this early exit
                    ' skips the later Close.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "Nenhum Registro com este Código.",
                                      ErrorIconAlignment.MiddleLeft)
                        .Close()
                        Return False
                    End If

                    ' The description comes from the first row; a match is assumed to give one row
                    ' per code and company.
                    lblCentroCusto.Text = .Fields("DS_CENTRO_CUSTO").Value
                    .Close()
                    Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "", ErrorIconAlignment.MiddleLeft)
                    Return True
                End With
            Else

                lblCentroCusto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "Código do Centro de Custo é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Return False
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Function


    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key named by Busca_Descricao_Tecla(Cd_Novo), wrapped in braces as SendKeys
            ' syntax. The button therefore goes through the same keyboard path as the shortcut
            ' key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCentroDeCusto_Click(sender As Object, e As EventArgs) Handles btnCentroDeCusto.Click
        Try
            ' frm_Nome is shared state set before the search opens, so the search form can tell
            ' which form started it.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCentro_Custos, "frmProjecaoCustosReceitas", False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtObra_GotFocus(sender As Object, e As EventArgs) Handles txtObra.GotFocus
        ComFocus(Me, txtObra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txtObra.LostFocus
        SemFocus(Me, txtObra, 1)
    End Sub
    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnObra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        Try
            ' Validation is skipped when the box holds txt_DescCampo, the same value the
            ' collaborator box compares against.
            If txtObra.Text = txt_DescCampo Then
                Exit Sub
            End If
            e.Cancel = Not ValidaObra()
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The work is optional: a non-numeric or empty box clears the label and error and returns
    ''' True. Only a numeric code with no row in TBL_OBRAS fails. Unlike the other validators, this
    ''' one opens the recordset directly with a dynamic, read-only cursor. The last argument -1 is
    ''' ADO's unspecified command type.
    ''' </summary>
    Private Function ValidaObra()
        Try
            If IsNumeric(txtObra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim RecordSet As New Recordset
                With RecordSet
                    Dim CAMPOS As String
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    CAMPOS =
                        $"SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = {txtObra.Text}"
                    .Open(CAMPOS, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, -1)
                    ' The query text is cleared once opened; the recordset keeps its own copy of
                    ' the source.
                    CAMPOS = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtObra, "Nenhum Registro com este Código",
                                      ErrorIconAlignment.MiddleLeft)
                        .Close()
                        Return False
                    End If

                    lblObra.Text = .Fields("DS_OBRA").Value
                    .Close()
                    Provider_Erro(frm_Principal.ErrorProvider, txtObra, "", ErrorIconAlignment.MiddleLeft)
                    Return True
                End With
            End If
            ' Only reached for non-numeric input, since the numeric branch returns from inside the
            ' With block.
            lblObra.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtObra, "", ErrorIconAlignment.MiddleLeft)
            Return True
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Function


    Private Sub lblColaborador_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) _
        Handles lbkColaborador.LinkClicked
        Try
            ' frm_Nome = "CHAMOU_CADASTRO" and frm_Chamou mark that the employee registration form
            ' was opened from this form. Codigo_Pesquisado carries the current code, if numeric,
            ' so that form can start on it.
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name
            If IsNumeric(txtColaborador.Text) Then Codigo_Pesquisado = txtColaborador.Text
            ' The current error text is saved first because opening the registration form can
            ' change the box's error state.
            txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txtColaborador))
            ' The window is modal, so the lines below run only after it closes.
            CentraMDIFilho_Modal(frm_Funcionario)
            If txtColaborador.Text = txt_DescCampo Then
                ' If the box ends up holding txt_DescCampo, the error text saved before opening is
                ' put back.
                Provider_Erro(frm_Principal.ErrorProvider, txtColaborador, txt_Provider,
                              ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}" & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Colaborador_GotFocus(sender As Object, e As System.EventArgs) Handles txtColaborador.GotFocus
        ComFocus(Me, txtColaborador, "Código do Colaborador.", 1)
    End Sub


    Private Sub txt_Colaborador_LostFocus(sender As Object, e As System.EventArgs) Handles txtColaborador.LostFocus
        SemFocus(Me, txtColaborador, 1)
    End Sub
    Private Sub txt_Colaborador_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles txtColaborador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnColaborador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}" & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnColaborador_Click(sender As Object, e As EventArgs) Handles btnColaborador.Click
        Try
            frm_Nome = Me.Name
            ' The shared entity search form is re-titled for employees before it is shown, because
            ' its caption is set by each caller.
            frm_PesqEntidades.Text = "Pesquisa Funcionários"
            ' The string passed as the form identifier is "frm_Custos_Desdobramentos", not this
            ' form's name, while frm_Nome still holds this form's name.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Custos_Desdobramentos", False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}" & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Colaborador_Validating(sender As Object, e As CancelEventArgs) Handles txtColaborador.Validating
        Try
            If txtColaborador.Text.Equals(txt_DescCampo) Then
                Exit Sub
            End If
            ' A failed lookup cancels validation and holds focus in the box.
            e.Cancel = Not validarFuncionario()
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}" & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Colaborador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtColaborador.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty or non-numeric code clears both box and label and counts as valid, so the
    ''' collaborator is optional. A numeric code must match an entity flagged as employee
    ''' (X_FUNCIONARIO = 1). On a match, the box is rewritten with the stored CD_ENTIDADE and the
    ''' label with DS_ENTIDADE.
    ''' </summary>
    Private Function validarFuncionario()
        Try
            If IsNumeric(txtColaborador.Text) Then
                Dim RecordSet As New Recordset
                Dim sSql As New StringBuilder

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                'pesquisa Funcionário
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql.Append("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES ")
                    sSql.Append(
                        $"WHERE (CD_ENTIDADE = {txtColaborador.Text}) AND (X_FUNCIONARIO = 1) ")
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql.ToString)
                    sSql.Clear()

                    If .RecordCount > 0 Then
                        txtColaborador.Text = .Fields("CD_ENTIDADE").Value
                        lblColaborador.Text = .Fields("DS_ENTIDADE").Value
                        .Close()

                        Provider_Erro(frm_Principal.ErrorProvider, txtColaborador, "", ErrorIconAlignment.MiddleLeft)
                        Return True
                    Else
                        ' When the box is enabled, the failure path moves focus back to it and
                        ' closes the recordset before returning False.
                        Provider_Erro(frm_Principal.ErrorProvider, txtColaborador,
                                      "Nenhum Colaborador Localizado!", ErrorIconAlignment.MiddleLeft)
                        If txtColaborador.Enabled = True Then
                            txtColaborador.Focus()
                            .Close()
                            Return False
                        End If
                    End If

                    .Close()
                    RecordSet = Nothing

                End With
            Else
                txtColaborador.Text = String.Empty
                lblColaborador.Text = String.Empty
                Provider_Erro(frm_Principal.ErrorProvider, txtColaborador, "", ErrorIconAlignment.MiddleLeft)
                Return True
            End If
            ' Only reached after the With block falls through, after the recordset was closed and
            ' released.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine}" & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Function

#End Region

#Region "Procedimentos"

    ''' <summary>
    ''' Works on one row. If lblID holds a numeric ID, the saved row is removed from
    ''' TBL_CONTRATOS_GESTAO_CUSTOS after a Yes/No prompt that defaults to No. Otherwise the user is
    ''' only asked whether to abandon the unsaved entry. Both paths then reload the grid and totals
    ''' and reset the fields with Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            ' Guard so that a keyboard shortcut cannot delete while the delete button is disabled.
            If Not btn_Excluir.Enabled Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lblID.Text) Then
                If MsgBox($"Confirma Exclusão do Item : {lblCentroCusto.Text}?", vbQuestion + vbYesNo + vbDefaultButton2,
                          My.Application.Info.Title) = vbNo Then
                    ' Answering No leaves the form untouched; the grid is not reloaded.
                    Exit Sub
                End If

                Loading_Inicia(False)
                Deleta_Dados("TBL_CONTRATOS_GESTAO_CUSTOS", $"(CD_ID = {lblID.Text} )")

                ' Linha_Atual is decremented before AtualizaItem, so the current-row pointer moves
                ' back one position after its row is removed.
                Linha_Atual -= 1
                AtualizaItem()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) =
                   vbNo Then
                    Exit Sub
                End If
            End If
            ' Reloading after the delete keeps the grid and totals consistent with the table.
            CarregaGridItens()
            CarregaTotaisItens()
            Novo(2)

            If txtCentroCusto.Enabled = True Then
                txtCentroCusto.Focus()
            End If

            ' Runs after the cost centre focus, so when both boxes are enabled the management
            ' account box ends up with focus.
            If txtContaGerencial.Enabled = True Then
                txtContaGerencial.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbNewLine} Natureza Do Evento: {MethodBase.GetCurrentMethod().Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
