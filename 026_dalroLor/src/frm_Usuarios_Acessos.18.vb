' Part of the user-access form: it removes a user's checking-account grants, handles input in the
' limit and discount fields, filters the permission grid on the selected tab, loads each tab's
' grid on first visit, and looks up CRM email accounts. A grid click issues a DELETE for the
' current user and then reloads the grid. Typing in the search box posts Localizar_Grid, which
' re-filters the in-memory DataSets that Pesquisar fills when a module tab is first clicked. The
' CRM email field asks the CRM connection for a display name when the field is validated, and
' opens a search form when the search key is pressed.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports nMivorio.Feed.Classes
Imports nMivorio.Feed.DAO

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only clicks in the delete-button column act. Every other cell click falls through without
    ''' doing anything.
    ''' </summary>
    Private Sub dgv_Conta_Corrente_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Conta_Corrente.CellContentClick
        Try
            If dgv_Conta_Corrente.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_CONTA_CORRENTE" Then

                ' Cells(0) of the current row holds the checking-account code. The same value
                ' appears in the prompt and in the DELETE, so the row the user confirms is the row
                ' that is removed.
                If MsgBox("CONFIRMA REMOVER CONTA CORRENTE " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Conta Corrente."
                ' DoEvents lets the status-bar text repaint before the synchronous Execute blocks
                ' the UI thread.
                Application.DoEvents()

                ' The delete is limited to both the account code and the user code read from
                ' frm_Usuarios.lbl_Cod. Only this user's grant for that account is removed, so
                ' that label must already hold the code of the user being edited.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                ' The grid is rebuilt from the database rather than edited in place. The deleted
                ' row disappears only because of this reload.
                Carrega_Grid_Conta_Corrente()

            End If
        Catch ex As Exception
            ' Any failure, including a failed DELETE, is passed to Trata_Erros together with the
            ' current method's name. Nothing is rethrown, and the grid keeps whatever it showed
            ' before.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCP.GotFocus
        ' Each of the four limit fields uses the same GotFocus, KeyPress, LostFocus and Validating
        ' pattern. Only the control and its prompt text change.
        ComFocus(Me, txt_VlMaximo_BaixaCP, "Valor Máximo Baixa Contas a Pagar.", 0)
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_BaixaCP.KeyPress
        ' NumerosD receives the typed key code and the current text of the focused control, which
        ' is this box while it handles the key. The code it returns, turned back into a character,
        ' replaces the key the user pressed.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCP.LostFocus
        SemFocus(Me, txt_VlMaximo_BaixaCP, 1)
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMaximo_BaixaCP.Validating
        ' Validating runs when focus leaves the box. The shared Formata_Campos is called from
        ' every limit field, so editing any one of them reformats through the same routine.
        Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCR.GotFocus
        ComFocus(Me, txt_VlMaximo_BaixaCR, "Valor Máximo Baixa Contas a Receber.", 0)
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_BaixaCR.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCR.LostFocus
        SemFocus(Me, txt_VlMaximo_BaixaCR, 1)
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMaximo_BaixaCR.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_PrMaximo_Desconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto.GotFocus
        ComFocus(Me, txt_PrMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub

    Private Sub txt_PrMaximo_Desconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximo_Desconto.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMaximo_Desconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto.LostFocus
        SemFocus(Me, txt_PrMaximo_Desconto, 1)
    End Sub

    Private Sub txt_PrMaximo_Desconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMaximo_Desconto.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_Desconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_Desconto.GotFocus
        ComFocus(Me, txt_VlMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub

    Private Sub txt_VlMaximo_Desconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_Desconto.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_Desconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_Desconto.LostFocus
        SemFocus(Me, txt_VlMaximo_Desconto, 1)
    End Sub

    Private Sub txt_VlMaximo_Desconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlMaximo_Desconto.Validating
        Formata_Campos()
    End Sub

    ''' <summary>
    ''' Re-filters the grid on the selected tab against the search text without going back to the
    ''' database. A new DataView over the first table of that tab's DataSet replaces the grid's
    ''' DataSource each time, and the underlying table is never changed.
    ''' </summary>
    Private Sub Localizar_Grid()
        Try
            Dim Dv_Consulta As DataView
            ' The tab is chosen by its caption text, so renaming a tab caption silently stops
            ' filtering for that tab.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' A DataSet with no tables means Pesquisar has not loaded this tab yet. The
                    ' method returns and leaves the grid untouched.
                    If Ds_Ajuda.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Ajuda.Tables(0))
                    End If

                    ' With search text such as "nota", the filter becomes DS_FORMULARIO LIKE
                    ' '%nota%', a contains-match. The text passes through Escapa_Filtro before it
                    ' is placed inside the quoted pattern. Blank or whitespace-only text instead
                    ' shows every row whose form name is not empty.
                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Ajuda.DataSource = Dv_Consulta

                Case "Faturamento"
                    If Ds_Faturamento.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Faturamento.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Faturamento.DataSource = Dv_Consulta

                Case "Financeiro"
                    If Ds_Financeiro.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Financeiro.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Financeiro.DataSource = Dv_Consulta

                Case "Estoque"
                    If Ds_Estoque.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Estoque.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Estoque.DataSource = Dv_Consulta

                Case "Compras"
                    If Ds_Compras.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Compras.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Compras.DataSource = Dv_Consulta

                Case "Gerenciador Empresa"
                    If Ds_Gerenciador.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Gerenciador.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Gerenciador.DataSource = Dv_Consulta

                Case "Contabilidade"
                    If Ds_Contabilidade.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Contabilidade.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Contabilidade.DataSource = Dv_Consulta

                Case "NF-e"
                    If Ds_NFE.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_NFE.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_NFE.DataSource = Dv_Consulta

                Case "Administração"
                    If Ds_Administracao.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Administracao.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Administracao.DataSource = Dv_Consulta

                Case "CT-e"
                    If Ds_CTE.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_CTE.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_CTE.DataSource = Dv_Consulta

                Case "Cereais"
                    If Ds_Agricola.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Agricola.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Agricola.DataSource = Dv_Consulta

                Case "Arquivos"
                    If Ds_Exportacao.Tables.Count <= 0 Then
                        Exit Sub
                    Else
                        Dv_Consulta = New DataView(Ds_Exportacao.Tables(0))
                    End If

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        Dv_Consulta.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                    Else
                        Dv_Consulta.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Exportacao.DataSource = Dv_Consulta

                ' These tabs, and any caption not listed, have no filtering. Selecting one of them
                ' makes the search box do nothing.
                Case "Natureza Estoque"
                Case "Empresas"
                Case "Filiais"
                Case "Contas Correntes"
            End Select
        Catch ex As Exception
            ' A bad filter expression or a binding failure ends up here. The grid keeps the view
            ' it had before.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Localizar_Texto_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Texto.Click
        Localizar_Grid()
    End Sub

    Private Sub txt_Localizar_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Localizar_Texto.GotFocus
        ComFocus_ToolStrip(Me, txt_Localizar_Texto, "Digite o Texto a Localizar.", 1)
    End Sub

    Private Sub txt_Localizar_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Localizar_Texto.LostFocus
        SemFocus_ToolStrip(Me, txt_Localizar_Texto, 1)
    End Sub

    Private Sub txt_Localizar_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Localizar_Texto.KeyPress
        ' KeyPress fires before the new character reaches Text. BeginInvoke posts Localizar_Grid
        ' to run after the key is processed, so the filter sees the text including the keystroke.
        Me.BeginInvoke(New MethodInvoker(AddressOf Localizar_Grid))
    End Sub

    ''' <summary>
    ''' Loads a tab's grid on demand. A tab whose grid already has rows is not reloaded on later
    ''' clicks. Module tabs go through Pesquisar, which fills the DataSets that Localizar_Grid
    ''' filters; the other tabs have their own loaders.
    ''' </summary>
    Private Sub tab_Acessos_Click(sender As Object, e As EventArgs) Handles tab_Acessos.Click
        ' The conditions use And, not AndAlso, so both sides are evaluated. The first branch whose
        ' grid is empty and whose caption matches wins.
        If (dgv_Acessos_Ajuda.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Ajuda") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Faturamento.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Faturamento") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Financeiro.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Financeiro") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Estoque.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Estoque") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Compras.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Compras") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Gerenciador.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Gerenciador Empresa") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Contabilidade.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Contabilidade") Then
            Pesquisar()
        ElseIf (dgv_Acessos_NFE.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "NF-e") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Administracao.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Administração") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Exportacao.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Arquivos") Then
            Pesquisar()
        ElseIf (dgv_Acessos_CTE.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "CT-e") Then
            Pesquisar()
        ElseIf (dgv_Acessos_Agricola.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Cereais") Then
            Pesquisar()
        ElseIf (dgv_Natureza_Estoque.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Natureza Estoque") Then
            Carrega_Grid_Natureza_Estoque()
        ElseIf (dgv_Empresas.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Empresas") Then
            Carrega_Grid_Empresa()
        ElseIf (dgv_Filial.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Filiais") Then
            Carrega_Grid_Filial()
        ElseIf (dgv_Conta_Corrente.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Contas Correntes") Then
            Carrega_Grid_Conta_Corrente()
        ElseIf (dgv_Conta_Corrente.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Almoxarifado") Then
            CarregarGridAlmoxarifado()
        ElseIf tab_Acessos.SelectedTab.Text = "Configurações CRM" Then

            If ConexaoBd.CnBanco_CRM.State = ConnectionState.Closed Then
                Conectar_CRM()
            End If

            ' If the connection is still closed after that attempt, the CRM sub-tabs are disabled
            ' and nothing is loaded. A later click retries and re-enables them once connected.
            If ConexaoBd.CnBanco_CRM.State = ConnectionState.Closed Then
                tab_Acessos_CRM.Enabled = False
                Exit Sub
            Else
                tab_Acessos_CRM.Enabled = True

                ' Inside the CRM tab, only the "Email's Autorizados" sub-tab has a loader, and
                ' only while its grid is empty.
                If (dgv_CRM_Email.RowCount <= 0 And tab_Acessos_CRM.SelectedTab.Text = "Email's Autorizados") Then
                    Carrega_Grid_Email_CRM()
                End If
            End If
        End If
    End Sub

    Private Sub txt_Email_CRM_GotFocus(sender As Object, e As EventArgs) Handles txt_Email_CRM.GotFocus
        ComFocus(Me, txt_Email_CRM, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Email_CRM_LostFocus(sender As Object, e As EventArgs) Handles txt_Email_CRM.LostFocus
        SemFocus(Me, txt_Email_CRM, 1)
    End Sub

    Private Sub txtAlmoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAlmoxarifado.KeyDown
        Try
            ' Cd_Campo_Pesq holds the key code that opens the search dialog. The two checks are
            ' independent, so if that key were Enter, both the search and the validation would
            ' run.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnPesquisaAlmoxarifado_Click(sender, e)
            End If

            If e.KeyCode = Keys.Enter Then
                ' Enter runs the same validation as leaving the field, using a fresh
                ' CancelEventArgs. Any Cancel set there is not read afterwards, so Enter does not
                ' hold focus in the box.
                txtAlmoxarifado_Validating(New Object, New System.ComponentModel.CancelEventArgs)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Email_CRM_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Email_CRM.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Email_CRM_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Email_CRM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Email_CRM.KeyPress, txtAlmoxarifado.KeyPress
        ' One handler serves both txt_Email_CRM and txtAlmoxarifado. Numeros maps the typed key
        ' code, and its result, as a character, replaces the key.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Email_CRM_Validating(sender As Object, e As CancelEventArgs) Handles txt_Email_CRM.Validating
        Try
            ' When the box holds exactly the text kept in txt_DescCampo, validation is skipped
            ' entirely. The label and error provider stay as they were.
            If txt_Email_CRM.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Empty or non-numeric text clears the label and shows
            ' the required message without setting e.Cancel, so focus can still leave.
            If IsNumeric(txt_Email_CRM.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Email."
                Application.DoEvents()

                Dim Rst_Consulta As Recordset = New Recordset
                Dim Cmd_Select As String = ""

                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco_CRM
                    ' A client-side ADO cursor gives a real RecordCount. The zero-row test further
                    ' down depends on that, because server cursors may report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The account code is used as an unquoted number, which is why the IsNumeric
                    ' check comes first.
                    Cmd_Select = "SELECT DS_NOME_EXIBICAO FROM DBO.TBL_CONTAS WHERE (CD_CONTA = " & txt_Email_CRM.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Consulta, Cmd_Select)
                    Cmd_Select = String.Empty

                    ' No matching account shows the error and sets e.Cancel, which keeps focus in
                    ' the box until a valid code is entered or the text changes.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Email_CRM, "Nenhuma Conta de Email com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, the display name of the first returned row fills the label.
                        ' Passing an empty message to Provider_Erro clears any earlier error icon.
                        lbl_Email_CRM.Text = .Fields("DS_NOME_EXIBICAO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Email_CRM, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both the found and not-found paths. If
                    ' Abrir_RecordSet or a field read throws, control jumps to the Catch and Close
                    ' is skipped.
                    .Close()
                End With
                Rst_Consulta = Nothing
            Else
                lbl_Email_CRM.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Email_CRM, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Email_CRM_Click(sender As Object, e As EventArgs) Handles btn_Email_CRM.Click
        Try
            ' frm_Nome is set to this form's name right before Centra_Pesquisa opens
            ' frm_PesqConta_Email_CRM. The value is therefore already in place for anything that
            ' runs during that call.
            frm_Nome = Me.Name
            ' This is the same path the search key takes from txt_Email_CRM_KeyDown. Errors from
            ' opening the search form go to Trata_Erros like the other handlers.
            Centra_Pesquisa(frm_PesqConta_Email_CRM, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
