' Manages what one user may reach, taking the user's code from frm_Usuarios.lbl_Cod throughout. It
' removes the user's company access rows and adds or removes current-account access rows through
' the shared CnBanco connection. It checks a typed current-account code against
' SEL_FINANCEIRO_CONTA_CORRENTE and filters the per-module permission grids by free text. The
' current-account validation fills lbl_Conta_Corrente, and the add button later writes that
' label's text as the stored description, so the lookup should run before adding. Every handler
' that catches errors passes the message and its own method name to Trata_Erros.
Imports ADODB

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reacts only to clicks in the BTN_EXCLUIR_EMPRESA column. The company code comes from the
    ''' first cell of CurrentRow rather than from e.RowIndex, and the same value appears in the
    ''' confirmation prompt and in the DELETE. Answering No leaves the database and grid untouched.
    ''' </summary>
    Private Sub dgv_Empresas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Empresas.CellContentClick
        Try

            If dgv_Empresas.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_EMPRESA" Then

                If MsgBox("CONFIRMA REMOVER ACESSO A EMPRESA " & dgv_Empresas.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' DoEvents lets the status bar repaint before the blocking DELETE runs on the UI
                ' thread.
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso para Empresa."
                Application.DoEvents()

                '-- EXCLUIR DA BASE --
                Dim CnAuxProdutos As ADODB.Connection = CnBanco
                ' Filtering on both CD_EMPRESA and CD_USUARIO removes only this user's link to the
                ' company. Both values are concatenated unquoted, so each must be numeric text or
                ' the statement fails and control goes to the Catch.
                CnAuxProdutos.Execute("DELETE FROM DBO.TBL_USUARIOS_ACESSOS_EMPRESAS WHERE CD_EMPRESA = " & dgv_Empresas.CurrentRow.Cells(0).Value & " AND CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ''--FIM--

                '-- REFRESH GRID --
                Carrega_Grid_Empresa()

            End If

        Catch eX As Exception
            ' GetCurrentMethod names this handler in the report, so Trata_Erros can show which
            ' event failed.
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

#Region "LANCAMENTO DE CONTAS CORRENTES"
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search that
            ' btn_Conta_Corrente_Click opens.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If
        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Each keystroke is turned into its character code and passed to Funcoes.Numeros, and the
        ' returned code replaces the typed character before the TextBox sees it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty box only shows an error icon, because e.Cancel stays False there and focus may
    ''' still leave. Only an unknown numeric code cancels validation and holds the focus.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' The lookup is skipped when the text equals txt_DescCampo.
                If txt_Conta_Corrente.Text <> txt_DescCampo Then

                    ' Non-numeric text clears the description label and flags the field without
                    ' querying the database.
                    If IsNumeric(txt_Conta_Corrente.Text) = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                        Application.DoEvents()

                        Dim rst_Cadastro As New ADODB.Recordset
                        Dim SQL As String

                        With rst_Cadastro
                            .ActiveConnection = CnBanco
                            ' With a client-side cursor ADO fetches the whole result, so
                            ' RecordCount returns the real row count that the test below relies
                            ' on.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' The code is placed unquoted in the WHERE clause, relying on the
                            ' IsNumeric test above. For code 12 the clause reads WHERE
                            ' (CD_CONTA_CORRENTE = 12).
                            SQL = "SELECT DS_CONTA_CORRENTE " &
                                  "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                                  "WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"

                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, 0, rst_Cadastro, SQL)
                            SQL = String.Empty

                            ' On a match the account description goes into lbl_Conta_Corrente,
                            ' which the add button later stores, and the error icon is cleared by
                            ' passing an empty message.
                            If .RecordCount <> 0 Then

                                lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value

                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                ' When the code is unknown, e.Cancel keeps focus in the box until
                                ' a valid code is typed.
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            End If

                            ' The recordset is closed on both branches before the reference is
                            ' dropped.
                            .Close()
                        End With
                        rst_Cadastro = Nothing

                    Else
                        lbl_Conta_Corrente.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If
            End If
        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only when txt_Conta_Corrente_KeyDown calls it.
    ''' It stores this form's name in frm_Nome before Centra_Pesquisa opens
    ''' frm_PesqFinanceiro_Conta_Corrente.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric input ends the click silently. Otherwise Busca_Count counts existing rows for
    ''' the same account and user, and any count above zero stops the insert with a warning, so the
    ''' pair is never inserted twice from here.
    ''' </summary>
    Private Sub btn_Adiciona_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Adiciona_Conta_Corrente.Click
        Try

            If IsNumeric(txt_Conta_Corrente.Text) = False Then
                Exit Sub
            Else
                ' This table keys the user as CD_CODUSUARIO, while the company table uses
                ' CD_USUARIO, so conditions copied between the two must keep the right column
                ' name.
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Conta Corrente Configurada com o Código Atual.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Conta Corrente."
            Application.DoEvents()

            '-- GRAVAR NA BASE --
            Dim CnAuxContaCorrente As ADODB.Connection = CnBanco
            ' The user and account codes go in as numbers. The description comes from
            ' lbl_Conta_Corrente with each single quote doubled so it stays one SQL literal:
            ' D'OURO is written as 'D''OURO'.
            CnAuxContaCorrente.Execute("INSERT INTO DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " &
                                       "(    CD_CODUSUARIO, " &
                                       "                    CD_CONTA_CORRENTE, " &
                                       "                  DS_CONTA_CORRENTE" &
                                       ")" &
                                       "VALUES " &
                                       "                                             (" & frm_Usuarios.lbl_Cod.Text &
                                       ", " & txt_Conta_Corrente.Text &
                                       ", '" & Replace(lbl_Conta_Corrente.Text, "'", "''") &
                                       "')")
            '--FIM--

            Carrega_Grid_Conta_Corrente()

        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same confirm, delete, reload sequence as the company grid. The account code is
    ''' read from the first cell of CurrentRow, and the DELETE is limited to the current user's
    ''' CD_CODUSUARIO.
    ''' </summary>
    Private Sub dgv_Conta_Corrente_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Conta_Corrente.CellContentClick
        Try

            If dgv_Conta_Corrente.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_CONTA_CORRENTE" Then

                If MsgBox("CONFIRMA REMOVER CONTA CORRENTE " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Conta Corrente."
                ' DoEvents repaints the status text before the DELETE blocks the UI thread.
                Application.DoEvents()

                '-- EXCLUIR DA BASE --
                Dim cn_rst As ADODB.Connection = CnBanco
                cn_rst.Execute("DELETE FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ''--FIM--

                '-- REFRESH GRID --
                Carrega_Grid_Conta_Corrente()

            End If

        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The four limit boxes below share one pattern: a help text on focus, a filtered keystroke,
    ''' SemFocus on leave, and Formata_Campos on validation.
    ''' </summary>
    Private Sub txt_VlMaximo_BaixaCP_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCP.GotFocus
        Call ComFocus(Me, txt_VlMaximo_BaixaCP, "Valor Máximo Baixa Contas a Pagar.", 0)
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_BaixaCP.KeyPress
        ' During KeyPress the active control is this box, so NumerosD gets the typed code together
        ' with the text already entered and returns the code that replaces the keystroke.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCP.LostFocus
        Call SemFocus(Me, txt_VlMaximo_BaixaCP, 1)
    End Sub

    Private Sub txt_VlMaximo_BaixaCP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximo_BaixaCP.Validating
        ' Validation never cancels here. It calls Formata_Campos, and each of the four limit boxes
        ' triggers that same call.
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCR.GotFocus
        Call ComFocus(Me, txt_VlMaximo_BaixaCR, "Valor Máximo Baixa Contas a Receber.", 0)
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_BaixaCR.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_BaixaCR.LostFocus
        Call SemFocus(Me, txt_VlMaximo_BaixaCR, 1)
    End Sub

    Private Sub txt_VlMaximo_BaixaCR_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximo_BaixaCR.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_PrMaximo_Desconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto.GotFocus
        Call ComFocus(Me, txt_PrMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub

    Private Sub txt_PrMaximo_Desconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximo_Desconto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMaximo_Desconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto.LostFocus
        Call SemFocus(Me, txt_PrMaximo_Desconto, 1)
    End Sub

    Private Sub txt_PrMaximo_Desconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMaximo_Desconto.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_Desconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_Desconto.GotFocus
        Call ComFocus(Me, txt_VlMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub

    Private Sub txt_VlMaximo_Desconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlMaximo_Desconto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMaximo_Desconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlMaximo_Desconto.LostFocus
        Call SemFocus(Me, txt_VlMaximo_Desconto, 1)
    End Sub

    Private Sub txt_VlMaximo_Desconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximo_Desconto.Validating
        Call Formata_Campos()
    End Sub

#Region "LOCALIZAR MODULOS"
    ''' <summary>
    ''' Filters the grid of the module tab chosen by its caption. Each branch builds a new DataView
    ''' over table 0 of that module's DataSet and binds it to the module grid, and a branch does
    ''' nothing when its DataSet holds no tables. The tabs Natureza Estoque, Empresas, Filiais and
    ''' Contas Correntes, and any caption not listed, leave every grid unchanged.
    ''' </summary>
    Private Sub Localizar_Grid()

        Dim rows As DataView
        Try
            ' Matching is on the visible tab text, so renaming a tab caption silently disables its
            ' branch.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    If Ds_Ajuda.Tables.Count > 0 Then

                        rows = New DataView(Ds_Ajuda.Tables(0))
                        ' A non-blank search becomes a LIKE with % on both ends, so a search for
                        ' nota matches any DS_FORMULARIO containing it anywhere. Escapa_Filtro
                        ' processes the text before it enters the filter expression.
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            ' A blank search does not show every row: rows whose DS_FORMULARIO is
                            ' empty are still hidden.
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Faturamento.DataSource = rows
                    End If

                Case "Faturamento"

                    If Ds_Faturamento.Tables.Count > 0 Then

                        rows = New DataView(Ds_Faturamento.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Faturamento.DataSource = rows
                    End If

                Case "Financeiro"

                    If Ds_Financeiro.Tables.Count > 0 Then

                        ' The Financeiro branch repeats the same filter on Ds_Financeiro and binds
                        ' it to dgv_Acessos_Financeiro.
                        rows = New DataView(Ds_Financeiro.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Financeiro.DataSource = rows
                    End If

                Case "Estoque"

                    ' Each remaining branch repeats this filter on its own DataSet and grid.
                    If Ds_Estoque.Tables.Count > 0 Then

                        rows = New DataView(Ds_Estoque.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Estoque.DataSource = rows
                    End If

                Case "Compras"

                    If Ds_Compras.Tables.Count > 0 Then

                        rows = New DataView(Ds_Compras.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Compras.DataSource = rows
                    End If

                Case "Gerenciador Empresa"

                    If Ds_Gerenciador.Tables.Count > 0 Then

                        rows = New DataView(Ds_Gerenciador.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Gerenciador.DataSource = rows
                    End If

                Case "Contabilidade"

                    If Ds_Contabilidade.Tables.Count > 0 Then

                        rows = New DataView(Ds_Contabilidade.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Contabilidade.DataSource = rows
                    End If

                Case "NF-e"

                    If Ds_NFE.Tables.Count > 0 Then

                        rows = New DataView(Ds_NFE.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_NFE.DataSource = rows
                    End If

                Case "Administração"

                    If Ds_Administracao.Tables.Count > 0 Then

                        rows = New DataView(Ds_Administracao.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Administracao.DataSource = rows
                    End If

                Case "CT-e"

                    If Ds_CTE.Tables.Count > 0 Then

                        rows = New DataView(Ds_CTE.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_CTE.DataSource = rows
                    End If

                Case "Cereais"

                    ' The Cereais tab reads Ds_Agricola and binds dgv_Acessos_Agricola, so tab
                    ' captions and DataSet names differ here.
                    If Ds_Agricola.Tables.Count > 0 Then

                        rows = New DataView(Ds_Agricola.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Agricola.DataSource = rows
                    End If

                Case "Arquivos"

                    ' The Arquivos tab reads Ds_Exportacao and binds dgv_Acessos_Exportacao.
                    If Ds_Exportacao.Tables.Count > 0 Then

                        rows = New DataView(Ds_Exportacao.Tables(0))
                        If Trim(txt_Localizar_Texto.Text) <> "" Then
                            rows.RowFilter = "DS_FORMULARIO LIKE '%" & Escapa_Filtro(txt_Localizar_Texto.Text) & "%'"
                        Else
                            rows.RowFilter = "DS_FORMULARIO <> ''"
                        End If

                        dgv_Acessos_Exportacao.DataSource = rows
                    End If
                ' These tabs have no grid to filter, so the search has no effect on them.
                Case "Natureza Estoque"

                Case "Empresas"

                Case "Filiais"

                Case "Contas Correntes"

            End Select

        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Localizar_Texto_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Texto.Click
        ' The button re-runs the filter with the current text, for example after switching tabs.
        Call Localizar_Grid()
    End Sub

    Private Sub txt_Localizar_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Localizar_Texto.GotFocus
        ' This box sits on a ToolStrip, so it uses the ToolStrip versions of the focus helpers.
        Call ComFocus_ToolStrip(Me, txt_Localizar_Texto, "Digite o Texto a Localizar.", 1)
    End Sub

    Private Sub txt_Localizar_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Localizar_Texto.LostFocus
        Call SemFocus_ToolStrip(Me, txt_Localizar_Texto, 1)
    End Sub

    Private Sub txt_Localizar_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Localizar_Texto.KeyPress
        ' KeyPress fires before the typed character reaches Text. BeginInvoke posts Localizar_Grid
        ' to run after this message completes, so the filter sees the text with the new character
        ' included.
        Me.BeginInvoke(New MethodInvoker(AddressOf Localizar_Grid))
    End Sub
#End Region


#Region "EMPRESAS"
    Private Sub txt_Empresa_Permissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa_Permissao.GotFocus
        Call ComFocus(Me, txt_Empresa_Permissao, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_Permissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa_Permissao.LostFocus
        Call SemFocus(Me, txt_Empresa_Permissao, 1)
    End Sub

    Private Sub txt_Empresa_Permissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa_Permissao.KeyPress
        ' The keystroke is replaced by the code Funcoes.Numeros returns, as in the current-account
        ' box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_Permissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa_Permissao.KeyDown
        Try
            ' The Cd_Campo_Pesq key hands off to btn_Empresa_Permissao_Click, and any exception
            ' from it is reported under this handler's name.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Permissao_Click(sender, e)
            End If
        Catch eX As Exception
            Call Trata_Erros(eX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
