' Lists financial projections that are pending or rejected, shows the installments of the selected
' one in a second grid, and lets the user tick projections and mark them authorized. On load the
' main grid is filled, which then fills the installments for the current row; selection changes
' and cell clicks refill that second grid. Authorizing shows frm_Autoriza_Credito, runs one UPDATE
' per ticked row through the shared repository only if X_Autorizou_Credito is then True, and
' reloads, so authorized rows drop out of the list. The ADO recordset handed to
' Get_Permissao_Usuario on load is closed when the form closes.
Imports Mivorio.Empresarial

Public Class frmFinanceiroProjecoesPendentes
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' User code written into CD_USUARIO_AUTORIZACAO for every authorized row; nothing in this
    ''' class assigns it, so it has to be set through the property from outside before authorizing,
    ''' otherwise 0 is written.
    ''' </summary>
    Private _usuarioAutorizacao As Integer
    ''' <summary>
    ''' Fetched at the end of Load; the grid loads before it do not use it, only the authorization
    ''' click does.
    ''' </summary>
    Private _repositorioBase As DBO.RepositorioBase

    Public Property UsuarioAutorizacao() As Integer
        Get
            Return _usuarioAutorizacao
        End Get
        Set(ByVal value As Integer)
            _usuarioAutorizacao = value
        End Set
    End Property

    Private Sub frmFinanceiroProjecoesPendentes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _Tabulador As New nMivorio.TabOrder.TabOrderManager(CType(Me, Control))


        ' AlinhaHeader runs before CarregaDadosGrid so AutoGenerateColumns is already False when
        ' data is bound, keeping columns that are not in the query, such as Autorizar.
        Try
            _Tabulador.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Call Dicas_BarraMenu(CType(Me, Form), bar_Menu)
            Call Carrega_Configuracoes_Formulario(CType(Me, Form))

            CarregaIconeBotoes()

            AlinhaHeader()

            Call Get_Permissao_Usuario(_tbPermissoes, CType(Me, Form))

            CarregaDadosGrid()

            _repositorioBase = DBO.RepositorioBaseEmpresarial.ObterInstancia

            Application.DoEvents()
        Catch ex As Exception
            ' A failure in any step above skips every step after it; for example, if AlinhaHeader
            ' throws, no data is loaded and _repositorioBase stays Nothing.
            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

    Private Sub frmFinanceiroProjecoesPendentes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(CType(Me, Form), e)
    End Sub

    Private Sub frmFinanceiroProjecoesPendentes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(sender, e)
    End Sub

    Private Sub frmFinanceiroProjecoesPendentes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursosUtilizados()
    End Sub

    Private Sub dgvProjecoes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProjecoes.CellContentClick
        ' Content clicks, including ticking the Autorizar checkbox, reload the installments for
        ' the current row, as does every selection change below.
        CarregaParcelasGrid()
    End Sub

    Private Sub dgvProjecoes_SelectionChanged(sender As Object, e As EventArgs) Handles dgvProjecoes.SelectionChanged
        CarregaParcelasGrid()
    End Sub

    Private Sub dgvProjecoes_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvProjecoes.CurrentCellDirtyStateChanged
        ' A checkbox edit is otherwise held in edit state until the cell loses focus; committing
        ' it at once makes the cell Value reflect the tick before the buttons read it.
        If dgvProjecoes.CurrentCell.ColumnIndex = dgvProjecoes.Columns("Autorizar").Index Then
            dgvProjecoes.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        CarregaDadosGrid()
    End Sub

    Private Sub btn_Autorizar_Click(sender As Object, e As EventArgs) Handles btn_Autorizar.Click

        Dim autorizacao As Boolean
        Dim comando As Text.StringBuilder


        Try


            ' With an empty grid nothing happens and no message is shown.
            If dgvProjecoes.RowCount > 0 Then

                autorizacao = False
                comando = New Text.StringBuilder

                For Each row As DataGridViewRow In dgvProjecoes.Rows
                    ' CType turns an empty cell into False, so only rows that were explicitly
                    ' ticked count.
                    If CType(row.Cells("Autorizar").Value, Boolean) Then
                        autorizacao = True
                    End If
                Next
                'Caso encontre alguma projecao selecionada
                If autorizacao Then

                    ' frm_Chamou carries this form's name to the authorization form; if
                    ' X_Autorizou_Credito is False afterwards, the ticks stay and nothing is
                    ' written.
                    Variaveis.frm_Chamou = Me.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If X_Autorizou_Credito Then
                        For Each row As DataGridViewRow In dgvProjecoes.Rows
                            If CType(row.Cells("Autorizar").Value, Boolean) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados de Autorização da Projeção Financeira."

                                ' The builder is cleared per row so each UPDATE holds one
                                ' statement, which also clears the rejection user, date and
                                ' motive. Example: ticking rows with CD_LANCAMENTO 10 and 12 sends
                                ' two UPDATEs, ending in WHERE CD_LANCAMENTO = 10 and then = 12,
                                ' followed by a single reload.
                                comando.Clear()
                                comando.AppendLine("UPDATE DBO.TBL_FINANCEIRO_PROJECOES SET")
                                comando.AppendLine(String.Format("   CD_USUARIO_AUTORIZACAO = {0},", UsuarioAutorizacao))
                                comando.AppendLine("    DT_AUTORIZACAO = GETDATE(),")
                                comando.AppendLine(String.Format("   CD_STATUS_AUTORIZACAO = {0},", CInt(Utilitarios.Enums.EStatusAutorizacao.AUTORIZADO)))
                                comando.AppendLine("    CD_USUARIO_REPROVACAO = NULL,")
                                comando.AppendLine("    DT_REPROVACAO = NULL,")
                                comando.AppendLine("    DS_MOTIVO_REPROVACAO = NULL")
                                comando.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", CLng(row.Cells("CD_LANCAMENTO").Value)))

                                _repositorioBase.Query(comando.ToString)
                            End If

                        Next
                        Application.DoEvents()

                        ' Reloading applies the list filter again; rows now AUTORIZADO are neither
                        ' PENDENTE nor REPROVADO and disappear.
                        Call CarregaDadosGrid()
                    End If
                Else
                    MsgBox("Nenhuma Projeção Selecionada para Autorizar!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        frm_Principal.st_Status.Text = "Aguarde... Marcando Todas as Projeções Pendentes."

        Call Loading_Inicia(False)
        For Each row As DataGridViewRow In dgvProjecoes.Rows
            ' The placeholder new row is skipped because it has no underlying data to hold a
            ' value.
            If Not row.IsNewRow Then
                row.Cells("Autorizar").Value = True
            End If
        Next

        Call Loading_Fim(False)
        frm_Principal.st_Status.Text = "Pronto."

    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todas as Projeções Pendentes."

        Call Loading_Inicia(False)
        For Each row As DataGridViewRow In dgvProjecoes.Rows
            If Not row.IsNewRow Then
                row.Cells("Autorizar").Value = False
            End If
        Next

        Call Loading_Fim(False)
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub CarregaIconeBotoes()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by position in the shared image list of frm_Principal; an index
            ' outside the list throws, is reported, and the buttons after it get no image.
            btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(83)
            btn_Autorizar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub AlinhaHeader()
        dgvProjecoes.Columns("VL_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvProjecoesParcelas.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        dgvProjecoes.AutoGenerateColumns = False
        dgvProjecoesParcelas.AutoGenerateColumns = False
    End Sub

    Private Sub CarregaDadosGrid()
        CarregaGrid(ObterSqlPesquisa(), "SEL_FINANCEIRO_PROJECOES", dgvProjecoes)

        ' Installments load only when the main query returned rows; otherwise the second grid
        ' keeps whatever it showed before.
        If dgvProjecoes.RowCount > 0 Then
            CarregaParcelasGrid()
        End If
    End Sub

    Private Sub CarregaParcelasGrid()
        If dgvProjecoes.RowCount <> 0 Then
            ' The current row's CD_LANCAMENTO is passed as text and parsed back to a number by
            ' ObterSqlPesquisaParcelas.
            CarregaGrid(ObterSqlPesquisaParcelas(CStr(dgvProjecoes.CurrentRow.Cells("CD_LANCAMENTO").Value)), "SEL_FINANCEIRO_PROJECOES_PARCELAS", dgvProjecoesParcelas)
        End If
    End Sub

    Private Sub CarregaGrid(sql As String, tabela As String, grid As DataGridView)
        Try
            Dim ds As New DataSet
            Dim _bsVencidos As New BindingSource

            ' Unbinding first and binding a fresh DataSet and BindingSource on each call makes
            ' every load replace the previous data entirely; DoEvents lets the status text repaint
            ' before the query runs.
            grid.DataSource = Nothing
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The BindingSource below looks up the table named by tabela inside ds, so the data
            ' has to be filled under that same name.
            Call Set_Data_Pesquisa(sql, ds, tabela, 0)

            _bsVencidos.DataSource = ds
            _bsVencidos.DataMember = tabela
            ' The navigator follows only the entries grid, not the installments.
            If grid Is dgvProjecoes Then bar_Menu.BindingSource = _bsVencidos
            grid.DataSource = _bsVencidos

            Call Loading_Fim(False)
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(sender As Object, e As KeyEventArgs)
        ' Shortcuts are ignored while Shift is held; the key is matched against the codes
        ' configured in Variaveis, one reloading the grid and the other closing the form.
        If Not e.Shift Then
            Select Case e.KeyCode
                Case Variaveis.Cd_Pesquisar
                    btn_Refresh_Click(sender, e)
                Case Variaveis.Cd_Sair
                    btn_Sair_Click(sender, e)
            End Select
        End If
    End Sub

    Private Sub LiberarRecursosUtilizados()
        ' The recordset is closed only when open, because ADO raises an error on closing one that
        ' is already closed.
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Call Libera_Form(CType(Me, Form))
    End Sub

    ''' <summary>
    ''' The CASE turns each status code into the enum member name as text, since String.Format
    ''' writes an enum as its name; any code other than the three listed reads as PENDENTE. Only
    ''' PENDENTE and REPROVADO rows are returned, so a rejected projection can be authorized again
    ''' from here.
    ''' </summary>
    Private Function ObterSqlPesquisa()
        Dim comando As Text.StringBuilder

        comando = New Text.StringBuilder

        comando.AppendLine("SELECT")
        comando.AppendLine("    CD_LANCAMENTO,")
        comando.AppendLine("	CD_FILIAL,")
        comando.AppendLine("    CASE CD_STATUS_AUTORIZACAO")
        comando.AppendLine(String.Format("        WHEN {0} THEN '{1}'", CInt(Utilitarios.Enums.EStatusAutorizacao.PENDENTE), Utilitarios.Enums.EStatusAutorizacao.PENDENTE))
        comando.AppendLine(String.Format("        WHEN {0} THEN '{1}'", CInt(Utilitarios.Enums.EStatusAutorizacao.AUTORIZADO), Utilitarios.Enums.EStatusAutorizacao.AUTORIZADO))
        comando.AppendLine(String.Format("        WHEN {0} THEN '{1}'", CInt(Utilitarios.Enums.EStatusAutorizacao.REPROVADO), Utilitarios.Enums.EStatusAutorizacao.REPROVADO))
        comando.AppendLine(String.Format("        ELSE '{0}'", Utilitarios.Enums.EStatusAutorizacao.PENDENTE))
        comando.AppendLine("    END AS DS_STATUS_AUTORIZACAO,")
        comando.AppendLine("	DT_LANCAMENTO,")
        comando.AppendLine("	DS_ENTIDADE,")
        comando.AppendLine("	DS_REFERENTE,")
        comando.AppendLine("	VL_LANCAMENTO,")
        comando.AppendLine("	DS_MOTIVO_REPROVACAO")
        comando.AppendLine("FROM")
        comando.AppendLine("	SEL_FINANCEIRO_PROJECOES")
        comando.AppendLine(String.Format("WHERE CD_STATUS_AUTORIZACAO IN ({0}, {1})", CInt(Utilitarios.Enums.EStatusAutorizacao.PENDENTE), CInt(Utilitarios.Enums.EStatusAutorizacao.REPROVADO)))

        Return comando.ToString
    End Function

    Private Function ObterSqlPesquisaParcelas(codigoLancamento As String)
        Dim comando As Text.StringBuilder
        Dim codigo As Long

        comando = New Text.StringBuilder
        ' Text that does not parse, such as abc, leaves codigo at 0 and the query asks for
        ' CD_LANCAMENTO = 0; the text 1234 gives WHERE CD_LANCAMENTO = 1234.
        Long.TryParse(codigoLancamento, codigo)

        comando.AppendLine("SELECT")
        comando.AppendLine("	NR_PARCELA,")
        comando.AppendLine("	DT_VENCIMENTO,")
        comando.AppendLine("	VL_PARCELA")
        comando.AppendLine("FROM")
        comando.AppendLine("	SEL_FINANCEIRO_PROJECOES_PARCELAS")
        comando.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", codigo))

        Return comando.ToString
    End Function

End Class
