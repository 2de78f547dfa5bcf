' Wires the declaration screen's events to shared helpers. Load reads permissions, sets menu hints
' and dependencies, then starts a new record. Toolbar clicks route to Novo, Gravar, Cancelar,
' Localizar, Relatorio and ControlaBotoes, and lblCodigo holds a numeric code only while a stored
' declaration is on screen. Lookup buttons and their shortcut keys open a shared search form after
' setting the module-level frm_Nome; code fields confirm typed codes through Valida_Codigo, which
' queries via DeclaracaoImportacaoGravacao.Consultar and fills a label. Most other fields filter
' keys and check or reformat text on Validating, with icons on frm_Principal.ErrorProvider.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class DeclaracaoImportacaoView
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub DeclaracaoImportacaoView_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Any exception ends the load at that step and goes to Trata_Erros with the message and
        ' this method's name, the pattern every Try block here follows.
        Try
            ' Permissions first: ControlaBotoes, called by Novo, reads their flags.
            Get_Permissao_Usuario(recordSetPermissoes, Me)
            Dicas_BarraMenu(Me, menu)
            InitializeDependencies()
            ' The screen opens on a new record with argument 1, the same one used after a delete
            ' or discard; btnNovo_Click passes 0 instead.
            Novo(1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Barra de Menu"

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(0)
        ' The field can stay disabled when the user has no insert right, since ControlaBotoes then
        ' keeps the screen read-only, so focus is moved only when it is open.
        If txtFornecedor.Enabled Then txtFornecedor.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Try
            ' Editing needs a stored declaration: with lblCodigo empty, as on a new or copied
            ' record, the click does nothing.
            If Not btnEditar.Enabled OrElse Not IsNumeric(lblCodigo.Text) Then Exit Sub
            ' State 3 opens the fields only for a user with the update right; otherwise
            ' ControlaBotoes leaves the buttons and fields as they were.
            ControlaBotoes(3)
            ' As after Novo, the focus goes to the supplier field only if state 3 opened it.
            If txtFornecedor.Enabled Then txtFornecedor.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A stored declaration is deleted; an unsaved one is discarded. Either way the screen ends on a new
    ''' record.
    ''' </summary>
    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            If Not btnExcluir.Enabled Then Exit Sub

            ' A numeric lblCodigo marks a declaration already stored, so the delete runs against
            ' the database; any other text means a record never saved, which is only dropped from
            ' the screen.
            If IsNumeric(lblCodigo.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter on the prompt
                ' keeps the record.
                If MsgBox(String.Format("Confirma Exclusão da DI Nr: {0}?", txtNumeroDI.Text), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                ' The single ? marker takes the code from lblCodigo, so a loaded declaration 57
                ' deletes the row WHERE ID = 57.
                Sistema.ViewModels.DeclaracaoImportacaoGravacao.Executar("DELETE FROM DBO.TBL_DECLARACAO_IMPORTACAO WHERE ID = ?", CLng(lblCodigo.Text))
            Else
                ' For an unsaved record the prompt only confirms dropping the entry; No keeps it
                ' on screen as it is.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both the delete and the discard end here, clearing the screen to the same new-record
            ' state used at load.
            Novo(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar(0)
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, opens the declaration search (frm_PesqPadrao, "DeclaracaoImportacaoView")
    ''' and loads the declaration chosen there.
    ''' </summary>
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Try
            ' The save prompt shows only while a stored declaration is being edited: with the
            ' update right, ControlaBotoes(4) turns Editar on for a loaded record and
            ' ControlaBotoes(3) turns it off, so with a numeric code, Editar off points to state
            ' 3.
            If recordSetPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btnEditar.Enabled AndAlso IsNumeric(lblCodigo.Text) Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                Else
                    ' Declining leaves the edits unsaved but clears the error icons they raised,
                    ' so none linger over the record loaded next.
                    frm_Principal.ErrorProvider.Clear()
                End If
            End If

            ' Reset to 0 before the search opens, so a code from an earlier lookup or from
            ' txtCodigo is not left for the Localizar call that follows.
            Codigo_Pesquisado = 0
            ' The bare form name, with no suffix, tags this as the declaration search, as opposed
            ' to the field lookups below that append _Fornecedor, _Status and so on.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao, Me.Name, False, False)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Try
            ' Printing is offered only for a stored declaration; a new or copied record exits
            ' here.
            If Not IsNumeric(lblCodigo.Text) Then Exit Sub
            Relatorio(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Try
            ' Both the table and the view of declarations are passed to the shared information
            ' dialog.
            Informacao_Tabelas(Me, "TBL_DECLARACAO_IMPORTACAO", "SEL_DECLARACAO_IMPORTACAO")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the declaration on screen into a new, unsaved one with the same data: Salvar then stores it
    ''' under a new code.
    ''' </summary>
    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        Try
            ' Only a stored declaration can be copied.
            If Not IsNumeric(lblCodigo.Text) Then Exit Sub
            ' The prompt defaults to No, as for a delete, and names the DI number being copied.
            If MsgBox(String.Format("Confirma Copiar a DI Nr: {0}?", txtNumeroDI.Text), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Clearing both code fields makes the record unsaved: from here btnExcluir_Click
            ' discards instead of deleting, and Editar, Imprimir and Copiar exit at their code
            ' checks until a save gives it a code.
            lblCodigo.Text = ""
            txtCodigo.Text = ""
            ' State 1 opens the fields only for a user with the insert right.
            ControlaBotoes(1)
            ' Focus goes to the DI number only when state 1 opened it.
            If txtNumeroDI.Enabled Then txtNumeroDI.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botões de Pesquisa"

    Private Sub btnFornecedor_Click(sender As Object, e As EventArgs) Handles btnFornecedor.Click
        Try
            ' Each lookup sets frm_Nome to the form name plus its own suffix before opening the
            ' search, and passes its own source name as the second argument; the supplier,
            ' transporter and acquirer lookups share frm_PesqEntidades and differ only in these
            ' two values.
            frm_Nome = Me.Name & "_Fornecedor"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnTransportador_Click(sender As Object, e As EventArgs) Handles btnTransportador.Click
        Try
            frm_Nome = Me.Name & "_Transportador"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnAdquirente_Click(sender As Object, e As EventArgs) Handles btnAdquirente.Click
        Try
            frm_Nome = Me.Name & "_Adquirente"
            ' The acquirer is searched with the frm_Clientes source, while its Validating query
            ' accepts any entity code without a role flag.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnFilial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click
        Try
            ' The branch lookup uses the bare form name and first stores the field's current text
            ' in txt_DescCampo, the value Valida_Codigo compares against to skip its query.
            frm_Nome = Me.Name
            txt_DescCampo = txtFilial.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnStatus_Click(sender As Object, e As EventArgs) Handles btnStatus.Click
        Try
            frm_Nome = Me.Name & "_Status"
            ' The status and currency lookups use the standard search form, each with its own
            ' suffix and source.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Status", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnMoeda_Click(sender As Object, e As EventArgs) Handles btnMoeda.Click
        Try
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnUfDesembaraco_Click(sender As Object, e As EventArgs) Handles btnUfDesembaraco.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            ' States use the three-column variant of the standard search.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Combos"

    ''' <summary>The AFRMM is charged on sea transport (1 - Marítima) only: its field is open for that way.</summary>
    Private Sub cmbViaTransporte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbViaTransporte.SelectedIndexChanged
        ' Skipped while the combo is disabled, so a read-only screen leaves the AFRMM field
        ' untouched; ControlaBotoes calls this handler directly after Habilita_Campo to apply the
        ' rule once the fields open.
        If Not cmbViaTransporte.Enabled Then Exit Sub
        ' Index 1 opens the field; index 2, for example, closes it and the next lines drop its
        ' value.
        txtValorAfrmm.Enabled = (cmbViaTransporte.SelectedIndex = 1)
        If Not txtValorAfrmm.Enabled Then
            ' A closed field is emptied and its error icon removed, so no AFRMM value or stale
            ' error remains for a way of transport that does not use it.
            txtValorAfrmm.Text = ""
            Marca_Erro(txtValorAfrmm, "")
        End If
    End Sub

    ''' <summary>
    ''' An import on account and order (2) or by order (3) names the acquirer: its fields are open for those.
    ''' </summary>
    Private Sub cmbFormaImportacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFormaImportacao.SelectedIndexChanged
        ' Same guard as the transport combo: a disabled combo changes nothing.
        If Not cmbFormaImportacao.Enabled Then Exit Sub
        ' Indexes 2 and 3 open the acquirer code and its search button together; index 1, for
        ' example, closes both and clears the code, its description label and its error.
        txtAdquirente.Enabled = (cmbFormaImportacao.SelectedIndex = 2 OrElse cmbFormaImportacao.SelectedIndex = 3)
        btnAdquirente.Enabled = txtAdquirente.Enabled
        If Not txtAdquirente.Enabled Then
            txtAdquirente.Text = ""
            lblAdquirente.Text = ""
            Marca_Erro(txtAdquirente, "")
        End If
    End Sub

#End Region

#Region "Código"

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Each typed key is passed to Numeros by its character code and replaced by the character
        ' code it returns; the other code fields filter keys the same way.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>A code typed in loads that declaration.</summary>
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        Try
            ' No lookup runs for non-numeric text or for the code already loaded: with lblCodigo
            ' 57 and txtCodigo 57, leaving the field does not reload the record.
            If Not IsNumeric(txtCodigo.Text) OrElse txtCodigo.Text = lblCodigo.Text Then Exit Sub
            ' The typed code goes into Codigo_Pesquisado before Localizar, the same value
            ' btnPesquisar_Click resets before its search.
            Codigo_Pesquisado = CLng(txtCodigo.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Campos de Pesquisa"

    ''' <summary>Shows (or, with an empty message, clears) the field's error icon.</summary>
    Private Sub Marca_Erro(ByVal Campo As Control, ByVal Mensagem As String)
        Provider_Erro(frm_Principal.ErrorProvider, Campo, Mensagem, ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Shared body of the code fields' Validating: a numeric code is looked up with the query (its "?"
    ''' markers take the values) and its first column goes to the label; an unknown code keeps the focus
    ''' with an error. Empty text clears the label and the error.
    ''' </summary>
    Private Sub Valida_Codigo(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal e As CancelEventArgs, ByVal Sql As String, ByVal ParamArray Valores() As Object)
        Try
            ' When the text equals txt_DescCampo, the value btnFilial_Click last stored, the field
            ' is left as is, with no query and no change to its label or icon.
            If Campo.Text = txt_DescCampo Then Exit Sub

            Dim Mensagem As String = ""
            ' Callers pass an empty query with no values when the text is not numeric, so that
            ' query is never run: only this numeric branch queries.
            If IsNumeric(Campo.Text) Then
                ' The values fill the ? markers in order; the branch query, for example, takes the
                ' branch code and then Codigo_Empresa.
                Dim Tb As ADODB.Recordset = Sistema.ViewModels.DeclaracaoImportacaoGravacao.Consultar(Sql, Valores)
                ' EOF right after the query means no row matched the code.
                If Tb.EOF Then
                    Mensagem = "Nenhum Registro com este Código."
                    ' Cancelling the event keeps the focus on the field until a known code or
                    ' non-numeric text is entered.
                    e.Cancel = True
                Else
                    ' Convert.ToString turns a database null in the first column into an empty
                    ' label.
                    Rotulo.Text = Convert.ToString(Tb.Fields(0).Value)
                End If
                Tb.Close()
            Else
                ' Empty or other non-numeric text clears the description and leaves Mensagem
                ' empty, so the icon is removed as well.
                Rotulo.Text = ""
            End If
            Marca_Erro(Campo, Mensagem)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtFornecedor_GotFocus(sender As Object, e As EventArgs) Handles txtFornecedor.GotFocus
        ComFocus(Me, txtFornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txtFornecedor_LostFocus(sender As Object, e As EventArgs) Handles txtFornecedor.LostFocus
        SemFocus(Me, txtFornecedor, 1)
    End Sub

    Private Sub txtFornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFornecedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFornecedor.KeyDown
        ' The shortcut key held in Cd_Campo_Pesq opens the same search as the button beside the
        ' field; the other code fields do the same with their own buttons.
        If e.KeyCode = Cd_Campo_Pesq Then btnFornecedor_Click(sender, e)
    End Sub

    Private Sub txtFornecedor_Validating(sender As Object, e As CancelEventArgs) Handles txtFornecedor.Validating
        If IsNumeric(txtFornecedor.Text) Then
            ' X_FORNECEDOR = 1 limits the lookup to entities flagged as suppliers, so the code of
            ' an entity without that flag is reported as not found.
            Valida_Codigo(txtFornecedor, lblFornecedor, e, "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FORNECEDOR = 1", CLng(txtFornecedor.Text))
        Else
            ' Non-numeric text still goes through Valida_Codigo, with an empty query, so the label
            ' and icon get cleared.
            Valida_Codigo(txtFornecedor, lblFornecedor, e, "")
        End If
    End Sub

    Private Sub txtTransportador_GotFocus(sender As Object, e As EventArgs) Handles txtTransportador.GotFocus
        ComFocus(Me, txtTransportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txtTransportador_LostFocus(sender As Object, e As EventArgs) Handles txtTransportador.LostFocus
        SemFocus(Me, txtTransportador, 1)
    End Sub

    Private Sub txtTransportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTransportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTransportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTransportador.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnTransportador_Click(sender, e)
    End Sub

    Private Sub txtTransportador_Validating(sender As Object, e As CancelEventArgs) Handles txtTransportador.Validating
        If IsNumeric(txtTransportador.Text) Then
            ' Same as the supplier check, but the X_TRANSPORTADOR flag must be set.
            Valida_Codigo(txtTransportador, lblTransportador, e, "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_TRANSPORTADOR = 1", CLng(txtTransportador.Text))
        Else
            Valida_Codigo(txtTransportador, lblTransportador, e, "")
        End If
    End Sub

    Private Sub txtAdquirente_GotFocus(sender As Object, e As EventArgs) Handles txtAdquirente.GotFocus
        ComFocus(Me, txtAdquirente, "Código do Adquirente.", 1)
    End Sub

    Private Sub txtAdquirente_LostFocus(sender As Object, e As EventArgs) Handles txtAdquirente.LostFocus
        SemFocus(Me, txtAdquirente, 1)
    End Sub

    Private Sub txtAdquirente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAdquirente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtAdquirente_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAdquirente.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnAdquirente_Click(sender, e)
    End Sub

    Private Sub txtAdquirente_Validating(sender As Object, e As CancelEventArgs) Handles txtAdquirente.Validating
        If IsNumeric(txtAdquirente.Text) Then
            ' No role flag here: any entity code is accepted as acquirer.
            Valida_Codigo(txtAdquirente, lblAdquirente, e, "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(txtAdquirente.Text))
        Else
            Valida_Codigo(txtAdquirente, lblAdquirente, e, "")
        End If
    End Sub

    Private Sub txtFilial_GotFocus(sender As Object, e As EventArgs) Handles txtFilial.GotFocus
        ComFocus(Me, txtFilial, "Código da Filial.", 1)
    End Sub

    Private Sub txtFilial_LostFocus(sender As Object, e As EventArgs) Handles txtFilial.LostFocus
        SemFocus(Me, txtFilial, 1)
    End Sub

    Private Sub txtFilial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFilial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFilial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFilial.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnFilial_Click(sender, e)
    End Sub

    Private Sub txtFilial_Validating(sender As Object, e As CancelEventArgs) Handles txtFilial.Validating
        If IsNumeric(txtFilial.Text) Then
            ' Two markers, filled in order: branch 2 of company 1 becomes CD_FILIAL = 2 AND
            ' CD_EMPRESA = 1, so a branch of another company is not found.
            Valida_Codigo(txtFilial, lblFilial, e, "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(txtFilial.Text), CLng(Codigo_Empresa))
        Else
            Valida_Codigo(txtFilial, lblFilial, e, "")
        End If
    End Sub

    Private Sub txtStatus_GotFocus(sender As Object, e As EventArgs) Handles txtStatus.GotFocus
        ComFocus(Me, txtStatus, "Código do Status.", 1)
    End Sub

    Private Sub txtStatus_LostFocus(sender As Object, e As EventArgs) Handles txtStatus.LostFocus
        SemFocus(Me, txtStatus, 1)
    End Sub

    Private Sub txtStatus_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStatus.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtStatus_KeyDown(sender As Object, e As KeyEventArgs) Handles txtStatus.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnStatus_Click(sender, e)
    End Sub

    Private Sub txtStatus_Validating(sender As Object, e As CancelEventArgs) Handles txtStatus.Validating
        If IsNumeric(txtStatus.Text) Then
            Valida_Codigo(txtStatus, lblStatus, e, "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = ?", CLng(txtStatus.Text))
        Else
            Valida_Codigo(txtStatus, lblStatus, e, "")
        End If
    End Sub

    Private Sub txtUfDesembaraco_GotFocus(sender As Object, e As EventArgs) Handles txtUfDesembaraco.GotFocus
        ComFocus(Me, txtUfDesembaraco, "Código da UF de Desembaraço.", 1)
    End Sub

    Private Sub txtUfDesembaraco_LostFocus(sender As Object, e As EventArgs) Handles txtUfDesembaraco.LostFocus
        SemFocus(Me, txtUfDesembaraco, 1)
    End Sub

    Private Sub txtUfDesembaraco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUfDesembaraco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtUfDesembaraco_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUfDesembaraco.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnUfDesembaraco_Click(sender, e)
    End Sub

    Private Sub txtUfDesembaraco_Validating(sender As Object, e As CancelEventArgs) Handles txtUfDesembaraco.Validating
        If IsNumeric(txtUfDesembaraco.Text) Then
            Valida_Codigo(txtUfDesembaraco, lblUfDesembaraco, e, "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = ?", CLng(txtUfDesembaraco.Text))
        Else
            Valida_Codigo(txtUfDesembaraco, lblUfDesembaraco, e, "")
        End If
    End Sub

    Private Sub txtMoeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMoeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtMoeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMoeda.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btnMoeda_Click(sender, e)
    End Sub

    Private Sub txtMoeda_Validating(sender As Object, e As CancelEventArgs) Handles txtMoeda.Validating
        If IsNumeric(txtMoeda.Text) Then
            ' Currencies are read from the SEL_FINANCEIRO_MOEDAS view rather than a TBL_ table.
            Valida_Codigo(txtMoeda, lblMoeda, e, "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = ?", CLng(txtMoeda.Text))
        Else
            Valida_Codigo(txtMoeda, lblMoeda, e, "")
        End If
    End Sub

#End Region

#Region "Campos da Declaração"

    ''' <summary>A required text field: empty shows its error, filled clears it.</summary>
    Private Sub Valida_Obrigatorio(ByVal Campo As TextBox, ByVal Mensagem As String)
        ' Trim makes blank text count as empty, so two spaces show the message. The event is never
        ' cancelled, so the focus can leave a required field with its icon on.
        Provider_Erro(frm_Principal.ErrorProvider, Campo, If(Trim(Campo.Text) = "", Mensagem, ""), ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>A date field: filled text must make a date (Format_Data writes it back formatted).</summary>
    Private Sub Valida_Data(ByVal Campo As TextBox, ByVal Mensagem As String, ByVal e As CancelEventArgs)
        Try
            ' An empty date shows the required message but does not cancel, so the user can move
            ' on and fill it later.
            If Trim(Campo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Campo, Mensagem, ErrorIconAlignment.MiddleLeft)
            ElseIf Not Format_Data(Campo, Campo.Text) Then
                e.Cancel = True
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>A value field: a number is written back in the format; other text keeps the focus with an error.</summary>
    Private Sub Valida_Valor(ByVal Campo As TextBox, ByVal Formato As String, ByVal e As CancelEventArgs)
        ' An empty value is allowed: any icon is cleared and the focus moves on, unlike the date
        ' and required fields.
        If Trim(Campo.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
        ElseIf IsNumeric(Campo.Text) Then
            ' The number is rewritten in the given format under the current culture: with a comma
            ' decimal separator, 1234,5 becomes 1.234,50 with Standard and 1.234,500 with
            ' #,##0.000.
            Campo.Text = Format(CDbl(Campo.Text), Formato)
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "Valor Inválido.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
        End If
    End Sub

    Private Sub txtNumeroDI_GotFocus(sender As Object, e As EventArgs) Handles txtNumeroDI.GotFocus
        ComFocus(Me, txtNumeroDI, "Número da DI.", 0)
    End Sub

    Private Sub txtNumeroDI_LostFocus(sender As Object, e As EventArgs) Handles txtNumeroDI.LostFocus
        SemFocus(Me, txtNumeroDI, 1)
    End Sub

    Private Sub txtNumeroDI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroDI.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtNumeroDI_Validating(sender As Object, e As CancelEventArgs) Handles txtNumeroDI.Validating
        Valida_Obrigatorio(txtNumeroDI, "Número da DI é Obrigatório.")
    End Sub

    Private Sub txtDataRegistro_GotFocus(sender As Object, e As EventArgs) Handles txtDataRegistro.GotFocus
        ComFocus(Me, txtDataRegistro, "Data de Registro da DI.", 0)
    End Sub

    Private Sub txtDataRegistro_LostFocus(sender As Object, e As EventArgs) Handles txtDataRegistro.LostFocus
        SemFocus(Me, txtDataRegistro, 1)
    End Sub

    Private Sub txtDataRegistro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataRegistro.KeyPress
        ' Date fields use Numeros, the code fields' key filter; their text is checked by
        ' Format_Data on Validating.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataRegistro_Validating(sender As Object, e As CancelEventArgs) Handles txtDataRegistro.Validating
        ' Registration and clearance dates share Valida_Data; each passes its own required
        ' message.
        Valida_Data(txtDataRegistro, "Data Registro é Obrigatória.", e)
    End Sub

    Private Sub txtLocalDesembaraco_GotFocus(sender As Object, e As EventArgs) Handles txtLocalDesembaraco.GotFocus
        ComFocus(Me, txtLocalDesembaraco, "Local de Desembaraço.", 0)
    End Sub

    Private Sub txtLocalDesembaraco_LostFocus(sender As Object, e As EventArgs) Handles txtLocalDesembaraco.LostFocus
        SemFocus(Me, txtLocalDesembaraco, 1)
    End Sub

    Private Sub txtLocalDesembaraco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLocalDesembaraco.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtLocalDesembaraco_Validating(sender As Object, e As CancelEventArgs) Handles txtLocalDesembaraco.Validating
        Valida_Obrigatorio(txtLocalDesembaraco, "Local Desembaraço é Obrigatório.")
    End Sub

    Private Sub txtDataDesembaraco_GotFocus(sender As Object, e As EventArgs) Handles txtDataDesembaraco.GotFocus
        ComFocus(Me, txtDataDesembaraco, "Data de Desembaraço.", 0)
    End Sub

    Private Sub txtDataDesembaraco_LostFocus(sender As Object, e As EventArgs) Handles txtDataDesembaraco.LostFocus
        SemFocus(Me, txtDataDesembaraco, 1)
    End Sub

    Private Sub txtDataDesembaraco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataDesembaraco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataDesembaraco_Validating(sender As Object, e As CancelEventArgs) Handles txtDataDesembaraco.Validating
        Valida_Data(txtDataDesembaraco, "Data Desembaraço é Obrigatória.", e)
    End Sub

    Private Sub txtValorAfrmm_GotFocus(sender As Object, e As EventArgs) Handles txtValorAfrmm.GotFocus
        ComFocus(Me, txtValorAfrmm, "Valor do AFRMM.", 0)
    End Sub

    Private Sub txtValorAfrmm_LostFocus(sender As Object, e As EventArgs) Handles txtValorAfrmm.LostFocus
        SemFocus(Me, txtValorAfrmm, 1)
    End Sub

    Private Sub txtValorAfrmm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorAfrmm.KeyPress
        ' NumerosD receives the field's current text along with the key, unlike Numeros, which
        ' gets only the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtValorAfrmm.Text))
    End Sub

    Private Sub txtValorAfrmm_Validating(sender As Object, e As CancelEventArgs) Handles txtValorAfrmm.Validating
        ' Money values use the Standard named format: two decimals with thousands separators.
        Valida_Valor(txtValorAfrmm, "Standard", e)
    End Sub

    Private Sub txtValorFrete_GotFocus(sender As Object, e As EventArgs) Handles txtValorFrete.GotFocus
        ComFocus(Me, txtValorFrete, "Valor do Frete.", 0)
    End Sub

    Private Sub txtValorFrete_LostFocus(sender As Object, e As EventArgs) Handles txtValorFrete.LostFocus
        SemFocus(Me, txtValorFrete, 1)
    End Sub

    Private Sub txtValorFrete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorFrete.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtValorFrete.Text))
    End Sub

    Private Sub txtValorFrete_Validating(sender As Object, e As CancelEventArgs) Handles txtValorFrete.Validating
        Valida_Valor(txtValorFrete, "Standard", e)
    End Sub

    Private Sub txtValorSeguro_GotFocus(sender As Object, e As EventArgs) Handles txtValorSeguro.GotFocus
        ComFocus(Me, txtValorSeguro, "Valor do Seguro.", 0)
    End Sub

    Private Sub txtValorSeguro_LostFocus(sender As Object, e As EventArgs) Handles txtValorSeguro.LostFocus
        SemFocus(Me, txtValorSeguro, 1)
    End Sub

    Private Sub txtValorSeguro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorSeguro.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtValorSeguro.Text))
    End Sub

    Private Sub txtValorSeguro_Validating(sender As Object, e As CancelEventArgs) Handles txtValorSeguro.Validating
        Valida_Valor(txtValorSeguro, "Standard", e)
    End Sub

    Private Sub txtTaxas_GotFocus(sender As Object, e As EventArgs) Handles txtTaxas.GotFocus
        ComFocus(Me, txtTaxas, "Valor das Taxas.", 0)
    End Sub

    Private Sub txtTaxas_LostFocus(sender As Object, e As EventArgs) Handles txtTaxas.LostFocus
        SemFocus(Me, txtTaxas, 1)
    End Sub

    Private Sub txtTaxas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTaxas.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtTaxas.Text))
    End Sub

    Private Sub txtTaxas_Validating(sender As Object, e As CancelEventArgs) Handles txtTaxas.Validating
        Valida_Valor(txtTaxas, "Standard", e)
    End Sub

    Private Sub txtPesoBruto_GotFocus(sender As Object, e As EventArgs) Handles txtPesoBruto.GotFocus
        ComFocus(Me, txtPesoBruto, "Peso Bruto.", 0)
    End Sub

    Private Sub txtPesoBruto_LostFocus(sender As Object, e As EventArgs) Handles txtPesoBruto.LostFocus
        SemFocus(Me, txtPesoBruto, 1)
    End Sub

    Private Sub txtPesoBruto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesoBruto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtPesoBruto.Text))
    End Sub

    Private Sub txtPesoBruto_Validating(sender As Object, e As CancelEventArgs) Handles txtPesoBruto.Validating
        ' Weights keep three decimals; for example, 12,5 becomes 12,500 under a comma-decimal
        ' culture.
        Valida_Valor(txtPesoBruto, "#,##0.000", e)
    End Sub

    Private Sub txtPesoLiquido_GotFocus(sender As Object, e As EventArgs) Handles txtPesoLiquido.GotFocus
        ComFocus(Me, txtPesoLiquido, "Peso Líquido.", 0)
    End Sub

    Private Sub txtPesoLiquido_LostFocus(sender As Object, e As EventArgs) Handles txtPesoLiquido.LostFocus
        SemFocus(Me, txtPesoLiquido, 1)
    End Sub

    Private Sub txtPesoLiquido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesoLiquido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), txtPesoLiquido.Text))
    End Sub

    Private Sub txtPesoLiquido_Validating(sender As Object, e As CancelEventArgs) Handles txtPesoLiquido.Validating
        Valida_Valor(txtPesoLiquido, "#,##0.000", e)
    End Sub

    Private Sub txtInformacaoComplementar_GotFocus(sender As Object, e As EventArgs) Handles txtInformacaoComplementar.GotFocus
        ' The last field's hint points to Enter as the way to save.
        ComFocus(Me, txtInformacaoComplementar, "Informação Complementar - Enter p/ Gravar.", 0)
    End Sub

#End Region

End Class
