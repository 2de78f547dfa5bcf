' Drives a form that loads one record from the SEL_RECEITUARIOS_GERADOS view into its edit fields,
' readies the fields for a new entry, fills the detail grid from TBL_RECEITUARIOS_GERADOS and maps
' function keys to the form's actions. Localizar and Novo share the form-level ADODB recordset
' TbReceituario; each closes it before reuse, and the FormClosed handler closes it for good. The
' value of frm_Chamou_Receituario picks CD_LANCAMENTO or CD_LANCAMENTO_OUTRAS in both the record
' load and the grid query. On Shown, a pending Codigo_Pesquisado triggers Localizar, which clears
' it once the query is open.
Partial Public Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()
        Try

            ' A zero code means no lookup is pending, so nothing is queried and the current field
            ' contents stay as they are.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Call Application.DoEvents()

            Call Loading_Inicia(False)

            ' State 1 is the ADO open state, and an open recordset must be closed before Open can
            ' run a new query on it.
            If TbReceituario.State = 1 Then
                TbReceituario.Close()
            End If

            Dim Consulta As String = "SELECT * FROM DBO.SEL_RECEITUARIOS_GERADOS WHERE CD_RECEITUARIO = " & Codigo_Pesquisado & ""
            TbReceituario.Open(Consulta, ,
                               ADODB.CursorTypeEnum.adOpenDynamic,
                               ADODB.LockTypeEnum.adLockPessimistic, -1)

            ' Clearing the code right after the query opens means a second call exits at the top
            ' until a caller sets a new code.
            Codigo_Pesquisado = 0 : Consulta = String.Empty
            ' The test uses <= 0 rather than = 0, so a RecordCount of -1 also takes this early
            ' exit, which still restores the buttons and ends loading.
            If TbReceituario.RecordCount <= 0 Then
                Call Controla_Botoes(4) : Call Loading_Fim(False) : Exit Sub
            End If

            If IsNumeric(TbReceituario.Fields("CD_RECEITUARIO").Value) Then lbl_Cod.Text = TbReceituario.Fields("CD_RECEITUARIO").Value

            ' A form opened from frm_Notas_Faturamento shows the CD_LANCAMENTO column; any other
            ' caller shows CD_LANCAMENTO_OUTRAS in the same label.
            If Me.frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                If IsNumeric(TbReceituario.Fields("CD_LANCAMENTO").Value) Then lbl_Lancamento.Text = TbReceituario.Fields("CD_LANCAMENTO").Value
            Else
                If IsNumeric(TbReceituario.Fields("CD_LANCAMENTO_OUTRAS").Value) Then lbl_Lancamento.Text = TbReceituario.Fields("CD_LANCAMENTO_OUTRAS").Value
            End If

            ' Each field is copied only when not DBNull, so a null column leaves whatever text the
            ' control already held.
            If Not IsDBNull(TbReceituario.Fields("DS_CULTURA").Value) Then txt_Cultura.Text = TbReceituario.Fields("DS_CULTURA").Value
            If Not IsDBNull(TbReceituario.Fields("DS_DIAGNOSTICO").Value) Then txt_Diagnostico.Text = TbReceituario.Fields("DS_DIAGNOSTICO").Value
            If Not IsDBNull(TbReceituario.Fields("DS_PRODUTO").Value) Then txt_Produto.Text = TbReceituario.Fields("DS_PRODUTO").Value
            If Not IsDBNull(TbReceituario.Fields("DS_DOSAGEM").Value) Then txt_Dosagem.Text = TbReceituario.Fields("DS_DOSAGEM").Value
            If Not IsDBNull(TbReceituario.Fields("DS_EPOCA_APLICAR").Value) Then txt_Epoca_Aplicacao.Text = TbReceituario.Fields("DS_EPOCA_APLICAR").Value
            If Not IsDBNull(TbReceituario.Fields("DS_EQUIPAMENTO").Value) Then txt_Equipamento.Text = TbReceituario.Fields("DS_EQUIPAMENTO").Value
            If Not IsDBNull(TbReceituario.Fields("DS_FITOXIDADE").Value) Then txt_Fitoxidade.Text = TbReceituario.Fields("DS_FITOXIDADE").Value
            If Not IsDBNull(TbReceituario.Fields("DS_OBSERVACOES").Value) Then txt_Observacoes.Text = TbReceituario.Fields("DS_OBSERVACOES").Value
            If Not IsDBNull(TbReceituario.Fields("DS_AREA_TRATAR").Value) Then txt_AreaTratar.Text = TbReceituario.Fields("DS_AREA_TRATAR").Value
            ' Quantity uses IsNumeric instead of a null check, so a stored non-numeric value is
            ' also skipped.
            If IsNumeric(TbReceituario.Fields("NR_QUANTIDADE").Value) Then txt_Quantidade.Text = TbReceituario.Fields("NR_QUANTIDADE").Value
            If Not IsDBNull(TbReceituario.Fields("DS_CARRENCIA").Value) Then txt_Carrencia.Text = TbReceituario.Fields("DS_CARRENCIA").Value
            If Not IsDBNull(TbReceituario.Fields("DS_TOXIDADE").Value) Then txt_Toxidade.Text = TbReceituario.Fields("DS_TOXIDADE").Value
            If Not IsDBNull(TbReceituario.Fields("NR_DOSAGEM_PRODUTO").Value) Then txt_DosagemProduto.Text = TbReceituario.Fields("NR_DOSAGEM_PRODUTO").Value
            If Not IsDBNull(TbReceituario.Fields("DS_CALDA_AGUA").Value) Then txt_Calda_Agua.Text = TbReceituario.Fields("DS_CALDA_AGUA").Value
            ' The modality description is read only when the modality code is present; a null code
            ' leaves both the text box and the label untouched.
            If Not IsDBNull(TbReceituario.Fields("CD_MODALIDADE_APLICACAO").Value) Then
                txtModalidade.Text = TbReceituario.Fields("CD_MODALIDADE_APLICACAO").Value
                If Not IsDBNull(TbReceituario.Fields("DS_MODALIDADE").Value) Then lbDescricaoModalidadeAplicacao.Text = TbReceituario.Fields("DS_MODALIDADE").Value
            End If
            ' This runs after the NR_DOSAGEM_PRODUTO line, so when CD_DOSAGEM is not null its
            ' value is what txt_DosagemProduto ends up showing.
            If Not IsDBNull(TbReceituario.Fields("CD_DOSAGEM").Value) Then txt_DosagemProduto.Text = TbReceituario.Fields("CD_DOSAGEM").Value

            If Not IsDBNull(TbReceituario.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value) Then txtTipoLogradouro.Text = TbReceituario.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value
            If Not IsDBNull(TbReceituario.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value) Then lblTipoLogradouro.Text = TbReceituario.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value

            If Not IsDBNull(TbReceituario.Fields("CD_LOCALIDADE_CIDASC").Value) Then txtLocalidade.Text = TbReceituario.Fields("CD_LOCALIDADE_CIDASC").Value
            If Not IsDBNull(TbReceituario.Fields("DS_LOCALIDADE_CIDASC").Value) Then lblLocalidade.Text = TbReceituario.Fields("DS_LOCALIDADE_CIDASC").Value
            If Not IsDBNull(TbReceituario.Fields("DS_PROPRIEDADE_CIDASC").Value) Then txtNomePropriedade.Text = TbReceituario.Fields("DS_PROPRIEDADE_CIDASC").Value

            txt_Nr_Receita.Text = TbReceituario.Fields("NR_RECEITA").Value

            '___Exibe o Responsável Técnico.
            If Not IsDBNull(TbReceituario.Fields("CD_RESPTECNICO").Value) Then
                txt_RespTecnico.Text = TbReceituario.Fields("CD_RESPTECNICO").Value
                lbl_RespTecnico.Text = TbReceituario.Fields("DS_RESPTECNICO").Value
            End If
            If Not IsDBNull(TbReceituario.Fields("DS_MIP_MEP").Value) Then txt_mip_mep.Text = TbReceituario.Fields("DS_MIP_MEP").Value
            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler in the form reports through Trata_Erros with the message, the running
            ' method's name taken by reflection, and the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Call Application.DoEvents()

            ' Command 0 is the path the New key takes: it stops when btn_Novo is disabled, and
            ' asks to save first when btn_Editar is disabled.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If (Not btn_Editar.Enabled) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            ' Command 2 discards the loaded record by closing the shared recordset; any other
            ' command value skips both this and the save prompt.
            If (Comando = 2) Then
                If TbReceituario.State = 1 Then TbReceituario.Close()
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()
            ' A blank or whitespace CodigoLancamento leaves the launch label as it is.
            If Not String.IsNullOrWhiteSpace(CodigoLancamento) Then
                lbl_Lancamento.Text = CodigoLancamento
            End If

            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
            lbDescricaoModalidadeAplicacao.Text = ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Call Application.DoEvents()

            ' Non-numeric text becomes 0, e.g. an empty quantity box shows 0 while a value such as
            ' 25 is kept.
            If Not IsNumeric(txt_Quantidade.Text) Then txt_Quantidade.Text = 0
            If Not IsNumeric(txt_AreaTratar.Text) Then txt_AreaTratar.Text = 0

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Df_Dados As New DataSet()
            Dim Bm_Dados As New BindingSource()
            Dim SQL As String

            ' The filter value comes from lbl_Cod on the calling invoice form; Val reads the
            ' leading number, so "12abc" gives 12 and empty text gives 0.
            If Me.frm_Chamou_Receituario = "frm_Notas_Faturamento" Then
                SQL = "SELECT * FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_LANCAMENTO = " & Val(frm_Notas_Faturamento.lbl_Cod.Text) & ") ORDER BY CD_RECEITUARIO"
            Else
                SQL = "SELECT * FROM DBO.TBL_RECEITUARIOS_GERADOS WHERE (CD_LANCAMENTO_OUTRAS = " & Val(frm_Outras_Notas.lbl_Cod.Text) & ") ORDER BY CD_RECEITUARIO"
            End If

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Call Application.DoEvents()

            Call Loading_Inicia(False)
            ' Set_Data_Pesquisa fills the DataSet under the table name TBL_RECEITUARIOS_GERADOS,
            ' and that name is used on the next lines to bind the grid.
            Call Set_Data_Pesquisa(SQL, Df_Dados, "TBL_RECEITUARIOS_GERADOS", 0)
            Bm_Dados.DataSource = Df_Dados
            Bm_Dados.DataMember = Df_Dados.Tables("TBL_RECEITUARIOS_GERADOS").TableName
            dgv_Detalhamento.DataSource = Bm_Dados

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is unselected first so that only the row at Linha_Atual stays selected
                ' after rebinding; a value of 0 keeps the default selection.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)
            SQL = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            ' Header alignment is set by position, so the grid needs at least six columns when
            ' this runs.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off column generation affects later DataSource assignments, which then keep
            ' the existing columns.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Receituarios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Both recordsets are closed only if open and then set to Nothing before Libera_Form
            ' receives the form.
            If TbReceituario.State = 1 Then TbReceituario.Close()
            TbReceituario = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Receituarios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only without Shift, and Exit Sub makes the first matching key
            ' the only action taken.
            If (e.KeyCode = Cd_Novo) And (e.Shift = False) Then
                ' Leaving Handled False lets the key continue to other handlers after the action
                ' runs.
                e.Handled = False
                ' Passing 0 sends the keyboard path through Novo's button-state checks and save
                ' prompt.
                Call Novo(0)
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Salvar) And (e.Shift = False) Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            If (e.KeyCode = Cd_Editar) And (e.Shift = False) Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Excluir) And (e.Shift = False) Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Cancelar) And (e.Shift = False) Then
                e.Handled = False
                ' Focus moves to the product box before Cancelar runs, and only when that box is
                ' enabled.
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Call Cancelar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_InfoTab) And (e.Shift = False) Then
                e.Handled = False
                ' Both the table and the view names are passed, matching the two sources this form
                ' reads from.
                Call Informacao_Tabelas(Me, "TBL_RECEITUARIOS_GERADOS", "SEL_RECEITUARIOS_GERADOS")
                Exit Sub
            End If
            If (e.KeyCode = Cd_Sair) And (e.Shift = False) Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Receituarios_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is handed to Enter_Tab together with the form itself.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Receituarios_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' A pending record is loaded and the handler exits early, so in that path the
                    ' window is not maximized.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
