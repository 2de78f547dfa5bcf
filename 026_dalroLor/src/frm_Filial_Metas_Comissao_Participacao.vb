' Maintains the yearly commission-participation goal rows of the current company and branch,
' edited in the dgv_Detalhamento grid. Load reads the user's permission row into TbPermissoes,
' prepares the toolbar and the branch description, and calls Novo; Shown fills the grid from
' TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO through an OleDbDataAdapter, a DataSet and a
' BindingSource. A year typed in txt_NrAno is inserted as a new row by an ADODB command, after
' which Gravar pushes pending grid edits back through the adapter and the grid is reloaded.
' Toolbar buttons only send their configured shortcut key, so every action passes through the
' form's KeyDown dispatcher. TbPermissoes is read by most actions and stays open until FormClosed
' releases it.
Imports ADODB
Imports System.Windows.Forms

Public Class frm_Filial_Metas_Comissao_Participacao
    Dim TbMateriais_FornecedorItens As ADODB.Recordset = New Recordset
    Dim TbMateriais_Fornecedor_Total As ADODB.Recordset = New Recordset
    ''' <summary>
    ''' Permission row for this form and user; its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive
    ''' which buttons and grid actions are available.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Ds_Filial is looked up once at Load and copied into lbl_Filial every time Novo runs.
    ''' </summary>
    Dim Linha_Atual As Integer, Ds_Filial As String = ""
    ''' <summary>
    ''' Ds_Pesquisa holds a single table named after the database table. Bs_Pesquisa binds it to the
    ''' grid, and Dt_Adapter is rebuilt on every Carrega_Grid_Itens. Dt_Adapter stays Nothing until
    ''' the first grid load, which Shown performs.
    ''' </summary>
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. A length of 1 means no snapshot exists
    ''' yet, and Controla_Botoes skips the change log in that case.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens the permission view filtered by this form's Name and the global user code, then marks
    ''' the title read-only when all three rights are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            Me.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim SQL As String = ""
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            ' Reads the first returned row; if the query returns no row, reading Fields raises and
            ' the Catch reports the error through Trata_Erros.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Each icon is taken by fixed index from frm_Principal.img_Menus. An index missing from the
    ''' list throws, and every assignment after it is skipped.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the mode: 1 for new, 3 for edit and 4 for cancel. Any other value only
    ''' updates the status text. The no-rights branch below takes precedence over every Comando.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three rights always lands here, whatever command was
            ' requested.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            Else
                Select Case Comando
                    Case 1          'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                        Else
                            Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        End If
                        ' Resetting both snapshots makes the next Case 4 skip logging. After Novo,
                        ' Anterior has length 1, so Case 4 only stores the current screen into
                        ' Anterior; a later Case 4 then has a real snapshot to compare.
                        ReDim Me.Vetor_Dados_Atual(0)
                        ReDim Me.Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    Case 3          'EDITAR
                        ' Without X_ALTERAR, Case 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                            Else
                                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    Case 4          'CANCELAR
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Takes a fresh snapshot and, when an earlier one exists, passes both to
                        ' Grava_Vetor_Dados_Tela keyed by the year text. The fresh snapshot then
                        ' becomes the baseline for the next comparison.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Me.Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO", Me.txt_NrAno.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual
                End Select
            End If
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' Saves pending edits first, but Gravar does nothing unless btn_Salvar is enabled.
            ' Printing is skipped when the grid has no rows.
            Me.Gravar(0)
            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Ds_Formula_Relatorio is a global filter formula that is set before Centra_Relatorio
            ' runs; it filters on the global Codigo_Filial.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' KeyDown dispatches the shortcut even when the button is greyed out, so this guard
            ' keeps the keyboard from bypassing a disabled Editar.
            If Me.btn_Editar.Enabled = False Then Exit Sub
            Me.Controla_Botoes(3)
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' Type_Cast(Me) runs first, then the buttons are set with command 1, the same command
            ' Novo uses.
            Type_Cast(Me)
            Me.Controla_Botoes(1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando is not read in this method. The method only runs while btn_Salvar is enabled, and it
    ''' aborts with a message while the ErrorProvider still holds errors on this form.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Me.btn_Salvar.Enabled = False Then Exit Sub
            System.Windows.Forms.SendKeys.Send("{TAB}")                 '01 - TIRA VALIDAÇÃO DO CAMPO COM FOCO.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()                                      '02 - DISPARA MANUALMENTE O PROCESSADOR DE EVENTOS.
            '03 - VERIFICA SE EXISTE ALGUMA VALIDAÇÃO PENDENTE.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia()
            ' Changing the binding position commits the edit in progress on the current grid row
            ' to the DataTable, so Update sees it.
            Bs_Pesquisa.MoveNext()
            ' Creating the command builder on the adapter lets Update generate INSERT, UPDATE and
            ' DELETE commands from the SELECT. The builder needs the key column CD_ID in that
            ' SELECT to do so.
            Dim cb As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim ds As System.Data.DataTable = Ds_Pesquisa.Tables("TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO").GetChanges()
            ' Update sends only rows whose RowState changed. AcceptChanges then marks all rows
            ' unchanged, and the reload replaces them with what the database now holds.
            Dt_Adapter.Update(Ds_Pesquisa, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO")
            Ds_Pesquisa.AcceptChanges()
            Me.Carrega_Grid_Itens()
            Bs_Pesquisa.MoveFirst()
            Loading_Fim()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            If Me.TbMateriais_FornecedorItens.State = 1 Then Me.TbMateriais_FornecedorItens.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Novo(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 2 Then
                ' Only Comando 2 closes this recordset; every call in this class passes 0.
                If Me.TbMateriais_FornecedorItens.State = 1 Then Me.TbMateriais_FornecedorItens.Close()
            End If
            ' The typed year is kept across Type_Cast and written back only if it is numeric. Each
            ' new entry therefore starts with the year just used, while non-numeric text is not
            ' restored.
            Dim VL_Ano As String = Me.txt_NrAno.Text
            Type_Cast(Me)
            Me.Controla_Botoes(1)
            If IsNumeric(VL_Ano) Then Me.txt_NrAno.Text = VL_Ano
            ' Branch code and name come from the globals and Ds_Filial, not from whatever was last
            ' typed in ed_Filial.
            Me.ed_Filial.Text = Codigo_Filial
            Me.lbl_Filial.Text = Ds_Filial
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
        Try
            Dim SQL As String = ""
            ' Rows are filtered by the global Codigo_Empresa and Codigo_Filial and ordered by
            ' CD_ID. The constant columns '<', '>' and 'Remover' give the grid's button columns
            ' their caption text; CellContentClick deletes on BTN_EXCLUIR_META.
            SQL = "SELECT CD_ID, CD_EMPRESA, CD_FILIAL, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, NR_ANO, PR_ATINGIMENTO_INICIAL, PR_ATINGIMENTO_FINAL, PR_COMISSAO, '<' AS BTN_ANTERIOR, '>' AS BTN_PROXIMO, 'Remover' AS BTN_EXCLUIR_META FROM TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") ORDER BY CD_ID"
            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia()
            With Ds_Pesquisa
                ' Clear empties the rows but keeps the table, so Fill below reloads into the same
                ' DataTable name instead of appending duplicates.
                .Clear()
            End With
            ' The adapter gets its own OleDb connection from CnBanco's connection string and opens
            ' and closes it during Fill. Gravar reuses this exact adapter.
            Dt_Adapter = New System.Data.OleDb.OleDbDataAdapter(SQL, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO")
            Bs_Pesquisa.DataSource = Me.Ds_Pesquisa
            Bs_Pesquisa.DataMember = Me.Ds_Pesquisa.Tables("TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO").TableName
            Me.dgv_Detalhamento.DataSource = Bs_Pesquisa
            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Me.dgv_Detalhamento.Focus()
            End If
            Loading_Fim()
            ' The delete column's ReadOnly flag follows X_EXCLUIR after every reload, because
            ' binding a new source can reset column settings.
            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
            Else
                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            End If
            SQL = String.Empty
            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            Me.dgv_Detalhamento.Columns("NR_ANO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("PR_ATINGIMENTO_INICIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("PR_ATINGIMENTO_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("PR_COMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_META").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Filial_Metas_Comissao_Participacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' State 1 is adStateOpen. Each recordset is closed only if it is open and is then
            ' dropped, and Libera_Form runs last.
            If Me.TbMateriais_FornecedorItens.State = 1 Then Me.TbMateriais_FornecedorItens.Close()
            Me.TbMateriais_FornecedorItens = Nothing
            If Me.TbMateriais_Fornecedor_Total.State = 1 Then Me.TbMateriais_Fornecedor_Total.Close()
            Me.TbMateriais_Fornecedor_Total = Nothing
            If Me.TbPermissoes.State = 1 Then Me.TbPermissoes.Close()
            Me.TbPermissoes = Nothing
            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every shortcut is checked only with Shift up, and the first match runs its action and exits.
    ''' Form-level KeyDown receives keys from focused child controls only when the form's KeyPreview
    ''' is on.
    ''' </summary>
    Private Sub frm_Filial_Metas_Comissao_Participacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then                 _
                                        e.Handled = False : Call Novo(0) : Exit Sub
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then               _
                                        e.Handled = False : Call Gravar(0) : Exit Sub
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then             _
                                        e.Handled = False : Call Relatorio() : Exit Sub
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then               _
                                        e.Handled = False : Call Alterar() : Exit Sub
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then             _
                                        e.Handled = False : Call Cancelar() : Exit Sub
            ' Opens table information for the base table and its SEL_ view.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then              _
                                        e.Handled = False : Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO", "SEL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO") : Exit Sub
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then                 _
                                        e.Handled = False : Call Me.Close() : Exit Sub
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Filial_Metas_Comissao_Participacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Filial_Metas_Comissao_Participacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' When this form is reached from a cadastro link with a searched code greater than
            ' zero, Shown returns before aligning headers or loading the grid.
            If frm_Nome = "CHAMOU_CADASTRO" Then If Codigo_Pesquisado > 0 Then Exit Sub
            ' Headers are aligned before the first bind so AutoGenerateColumns is already off when
            ' the DataSource is set.
            Call Me.Alinha_Header()
            Call Me.Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
            If Me.txt_NrAno.Enabled = True Then Me.txt_NrAno.Focus()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Filial_Metas_Comissao_Participacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions must load first, because Novo calls Controla_Botoes, which reads
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbMateriais_FornecedorItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbMateriais_Fornecedor_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Me.ed_Filial.Text = Codigo_Filial
            ' Ds_Filial is fetched before Novo because Novo copies it into lbl_Filial.
            Ds_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)
            Call Novo(0)
            If Me.txt_NrAno.Enabled = True Then Me.txt_NrAno.Focus()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Filial_Metas_Comissao_Participacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The save prompt appears only for users with the alter right and only while
            ' btn_Editar is disabled, which is how this form marks an edit in progress.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        Case MsgBoxResult.Yes : Call Gravar(0)
                        Case MsgBoxResult.No : frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Closing is cancelled while the ErrorProvider still flags a field on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the shortcut key as SendKeys text in braces, so a click follows the same
            ' KeyDown path and guards as the keyboard.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '==========================================================================================
    'INICIO GRID
    '==========================================================================================
    Private Sub dgv_Detalhamento_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        ' A cell left empty is stored as 0, so DBNull never reaches Update from an edited cell.
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
    End Sub
    Private Sub dgv_Detalhamento_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgv_Detalhamento.CellValidating
    End Sub
    ''' <summary>
    ''' Attaching this handler stops the grid from showing its default dialog when a typed value
    ''' cannot be converted to the column's type.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError
    End Sub
    Private Sub dgv_Detalhamento_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        ' The grid reuses editing controls, so removing before adding keeps one
        ' Grid_Numeros_Decimal handler per control instead of stacking a new one on every edit.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub
    Private Sub dgv_Detalhamento_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            ' Deleting works only in edit mode, where btn_Editar is disabled, and only for users
            ' with X_EXCLUIR. Clicks in other columns pass these checks but do nothing.
            If Me.btn_Editar.Enabled = True Or Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub
            Dim SQL As String
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If Me.dgv_Detalhamento.Columns.Item(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then                                                      'Opção de Excluir Linha
                If MsgBox("Confirma Remover Meta " & Me.dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Orçamento."
                Application.DoEvents()
                '==============================================================================================================================================================================
                '          EXCLUINDO LINHA
                '==============================================================================================================================================================================
                CnBanco.Execute("DELETE FROM DBO.TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO WHERE CD_ID = " & Me.dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)
                Call Carrega_Grid_Itens()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only for a numeric year, and frm_Nome tells the log search which form
        ' called it.
        If IsNumeric(Me.txt_NrAno.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    '==========================================================================================
    'FIM GRID
    '==========================================================================================
    '==========================================================================================
    'INICIO GRVAR NOVO INTERVALO
    '==========================================================================================
    Private Sub Gravar_Meta()
        ' Inserts a goal row for the typed year and branch, then saves and reloads. It exits
        ' without any message when either field is not numeric.
        Try
            If Not IsNumeric(Me.txt_NrAno.Text) Then Exit Sub
            If Not IsNumeric(Me.ed_Filial.Text) Then Exit Sub
            '03 - VERIFICA SE EXISTE ALGUMA VALIDAÇÃO PENDENTE.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' The year is compared with the year of the server login date. With a login year of Y,
            ' entering Y minus 1 is rejected and Y or later is accepted.
            If CDbl(Me.txt_NrAno.Text) < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.txt_NrAno.Focus()
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()
            Dim CmdMeta As New ADODB.Command
            CmdMeta.ActiveConnection = CnBanco
            ' The two question marks are positional OLE DB parameters, so the Append calls must
            ' keep CD_FILIAL before NR_ANO. The company and user codes are concatenated into the
            ' text.
            CmdMeta.CommandText = "INSERT INTO DBO.TBL_EMPRESAS_FILIAIS_METAS_COMISSAO_PARTICIPACAO (    CD_EMPRESA,             CD_FILIAL,                 NR_ANO,                    CD_USUARIO,             CD_USUARIOAT)VALUES                                                           (" & Codigo_Empresa & ", ?, ?, " &
                                Codigo_Usuario & ", " &
                                Codigo_Usuario & ")"
            CmdMeta.Parameters.Append(CmdMeta.CreateParameter("CD_FILIAL", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CLng(Me.ed_Filial.Text)))
            CmdMeta.Parameters.Append(CmdMeta.CreateParameter("NR_ANO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CLng(Me.txt_NrAno.Text)))
            CmdMeta.Execute()
            CmdMeta = Nothing

            ' Novo resets the buttons through Controla_Botoes(1), which enables Salvar for users
            ' with X_INCLUIR. Gravar then flushes pending grid edits through the existing adapter,
            ' and the reload brings in the inserted row.
            Call Novo(0)
            Call Gravar(0)
            Call Carrega_Grid_Itens()
            ' With ORDER BY CD_ID, the last row is the new one when its CD_ID is the highest. The
            ' cursor lands on its first percentage column for immediate entry.
            If dgv_Detalhamento.RowCount > 0 Then dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("PR_ATINGIMENTO_INICIAL")
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    '==========================================================================================
    'FIM GRVAR NOVO INTERVALO
    '==========================================================================================
    Private Sub btn_Adicionar_Intervalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adicionar_Intervalo.Click
        Call Gravar_Meta()
    End Sub
    Private Sub txt_NrAno_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrAno.GotFocus
        Call ComFocus(Me, Me.txt_NrAno, "Ano da Meta.")
    End Sub
    Private Sub txt_NrAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAno.KeyPress
        ' NumerosD filters each keystroke using the focused control's current text, and the
        ' returned code replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrAno_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrAno.KeyDown
        Try
            ' Enter in the year box adds the goal at once, the same action as
            ' btn_Adicionar_Intervalo.
            If e.KeyCode = Keys.Enter Then Gravar_Meta()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_NrAno_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrAno.LostFocus
        Call SemFocus(Me, Me.txt_NrAno, 1)
    End Sub
    ''' <summary>
    ''' Drives Enter navigation across the percentage columns. True comes from CellEndEdit, after
    ''' typing; False comes from Enter pressed without editing. Any exception, such as having no
    ''' current cell, is ignored.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)
        Try
            If Enter_Coluna = True Then
                ' Lets the grid finish its own handling of the Enter before the current cell and
                ' row are read.
                Application.DoEvents()
                If Me.dgv_Detalhamento.Columns(Me.dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> Me.dgv_Detalhamento.Columns("PR_COMISSAO").Name Then
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.Rows.Count - 1 Then
                        ' {UP} undoes the row step the grid takes on Enter, then {RIGHT} moves to
                        ' the next column. On the last row the grid takes no step, so only {RIGHT}
                        ' is sent.
                        System.Windows.Forms.SendKeys.Send("{UP}")
                        System.Windows.Forms.SendKeys.Send("{RIGHT}")
                    Else
                        System.Windows.Forms.SendKeys.Send("{RIGHT}")
                    End If
                Else
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.RowCount - 1 Then
                        ' From PR_COMISSAO, the last editable column, the cursor wraps to
                        ' PR_ATINGIMENTO_INICIAL. On the last row, focus goes back to txt_NrAno so
                        ' another year can be entered.
                        Me.dgv_Detalhamento.CurrentCell = Me.dgv_Detalhamento.Rows(Me.dgv_Detalhamento.CurrentRow.Index).Cells("PR_ATINGIMENTO_INICIAL")
                    Else
                        If Me.txt_NrAno.Enabled = True Then Me.txt_NrAno.Focus()
                    End If
                End If
            Else
                If Me.dgv_Detalhamento.Columns(Me.dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> Me.dgv_Detalhamento.Columns("PR_COMISSAO").Name Then
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.RowCount - 1 Then
                        System.Windows.Forms.SendKeys.Send("{UP}")
                    End If
                Else
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.RowCount - 1 Then
                        Me.dgv_Detalhamento.CurrentCell = Me.dgv_Detalhamento.Rows(Me.dgv_Detalhamento.CurrentRow.Index).Cells("PR_ATINGIMENTO_INICIAL")
                        ' {LEFT} offsets the grid's own move after Enter, keeping the cursor on
                        ' the first percentage column.
                        System.Windows.Forms.SendKeys.Send("{LEFT}")
                    Else
                        If Me.txt_NrAno.Enabled = True Then Me.txt_NrAno.Focus()
                    End If
                End If
            End If
        Catch
        End Try
    End Sub
    Private Sub dgv_Detalhamento_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        Call Set_Coluna_Grid(True)
    End Sub
    Private Sub dgv_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        ' Key code 13 is Enter.
        If (e.KeyCode = 13) Then
            Call Set_Coluna_Grid(False)
        End If
    End Sub
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, Me.ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, Me.ed_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' NumerosP filters branch-code keystrokes, and the returned code replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' Validation is skipped when the field text equals txt_DescCampo.
            If Me.ed_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbFilial As New Recordset
                Dim SQL As String
                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The code is formatted with the invariant culture, so no locale grouping or
                ' separator enters the SQL; a code of 3 becomes "3".
                SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(Me.ed_Filial.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, SQL)
                SQL = String.Empty
                If TbFilial.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                    ' An unknown code sets an ErrorProvider message and cancels validation,
                    ' keeping focus in the field. Gravar and Gravar_Meta refuse to proceed while
                    ' that error stands.
                    e.Cancel = True
                Else
                    Me.lbl_Filial.Text = TbFilial.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbFilial.Close()
                TbFilial = Nothing
            Else
                ' Non-numeric text, including empty, clears the label and any error without
                ' querying.
                Me.lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        ' Sets the flags the branch form reads to open on the typed code. The same flags make this
        ' form's Shown skip loading when it is shown while they are set.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(Me.ed_Filial.Text) Then Codigo_Pesquisado = CLng(Me.ed_Filial.Text)
        CentraMDIFilho(frm_Principal, frm_Filial)
    End Sub
End Class
