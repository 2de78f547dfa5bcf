' Maintains yearly per-material goals (metas) for the session's company and branch, with one value
' per month. The grid is bound through Bs_Pesquisa to a DataSet that Carrega_Grid_Itens fills with
' an OleDb adapter, and Gravar writes edited months back through that same adapter. New goal rows
' and deletions go straight to the database through the shared ADODB connection, and the grid is
' reloaded afterwards. TbPermissoes is filled in Load, and its X_INCLUIR, X_ALTERAR and X_EXCLUIR
' flags decide every later button, grid and close decision. The toolbar buttons send a keystroke
' for the same Cd_ code that the form's KeyDown handler tests, so clicks and shortcuts both lead
' into that one dispatch.
Imports System.Data.OleDb
Imports System.ComponentModel

Public Class frm_Materiais_Metas

#Region "Declaração de Variaveis"
    ''' <summary>
    ''' ADODB recordset that Load gives the shared connection and a client cursor. Novo closes it
    ''' when called with 2, Gravar's error path cancels a pending update on it while it is open, and
    ''' FormClosed closes and releases it.
    ''' </summary>
    Private TbMateriais_FornecedorItens As New ADODB.Recordset
    Private TbMateriais_Fornecedor_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario. Its three X_
    ''' flags are read by Controla_Botoes, Carrega_Grid_Itens, CellContentClick and FormClosing, so
    ''' it must be open before any of those run or reading Fields throws.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Description of the session branch, looked up once in Load and copied into lbl_Filial each
    ''' time Novo resets the screen, which avoids a query per reset.
    ''' </summary>
    Private Ds_Filial As String = ""
#End Region

#Region "Declaração para a rotina de Pesquisa"
    Private Ds_Pesquisa As New DataSet             'Declaração de DataSet
    Private Bs_Pesquisa As New BindingSource       'Declaração de BindSource
    ''' <summary>
    ''' Replaced on every Carrega_Grid_Itens with an adapter built from that load's SELECT. Gravar
    ''' builds its OleDbCommandBuilder from it, so a grid load must have happened before any save.
    ''' </summary>
    Private Dt_Adapter As OleDb.OleDbDataAdapter   'Declaração de Adapter        
    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela. A one-element array means no earlier
    ''' snapshot exists, which is why Controla_Botoes(1) resets both to that size and case 4 only
    ''' passes them to Grava_Vetor_Dados_Tela when the previous one is longer than 1.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}
#End Region

    ''' <summary>
    ''' Reads the permission row for this form name and Codigo_Usuario from SEL_MATERIAIS_METAS into
    ''' TbPermissoes and marks the caption read-only when all three flags are False. It assigns no
    ''' return value, so its Byte result is always 0; Load calls Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query runs on the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQl As String = "SELECT * FROM DBO.SEL_MATERIAIS_METAS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQl)
            SQl = String.Empty

            ' All three flags must be False for the read-only caption; a single True flag keeps
            ' the normal title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Takes the shared ImageList from frm_Principal so this toolbar uses the same icons as the
    ''' main form. The numbers are positions in that list, so reordering the list there changes
    ''' these buttons too.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the toolbar and field state for Comando 1, 3 or 4. A user holding none of the three
    ''' flags is locked to read-only whatever is asked. Any other Comando value changes nothing
    ''' except the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                ' Throughout this method the delete column gets ReadOnly = False in the locked
                ' states and True in the editable ones. CellContentClick also checks btn_Editar
                ' and X_EXCLUIR before deleting.
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            Else
                Select Case Comando
                    Case 1                  'Comando = 1 Novo
                        ' Without X_INCLUIR the new state still disables Novo and Editar below,
                        ' but the fields stay locked and Salvar stays off.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        End If
                        ' Resetting both snapshots to one element means the next case 4 records no
                        ' change against screen data from before this reset.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    Case 3                  'Comando = 3 Editar
                        ' Without X_ALTERAR the whole case is skipped, so every button keeps its
                        ' current state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' In edit mode, the delete column's flag follows X_EXCLUIR rather than
                            ' being fixed.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                            Else
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4                  'Comando = 4 Cancelar
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after the fields are locked, so it holds the
                        ' values left on screen. When an earlier snapshot exists, both are handed
                        ' to Grava_Vetor_Dados_Tela, keyed by the year text. The current snapshot
                        ' then becomes the previous one for the next round.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_METAS", txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending edits first and stops if the grid is empty. It then opens the print settings
    ''' form, puts a CD_FILIAL = Codigo_Filial selection formula into the shared
    ''' Ds_Formula_Relatorio, and calls Centra_Relatorio.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' Gravar returns at once when Salvar is disabled, so in view mode this only prints.
            Call Gravar(0)
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The btn_Editar guard makes the shortcut key do nothing while the button is disabled, so the
    ''' keyboard follows the same permission state as the toolbar.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            st_Status.Text = "Pronto."
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' After Type_Cast, this puts the form back into the new-record button state through
    ''' Controla_Botoes(1), not into case 4.
    ''' </summary>
    Private Sub Cancelar()
        Try
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid's pending changes to TBL_MATERIAIS_METAS. It validates through the shared
    ''' ErrorProvider, derives the insert, update and delete commands from Dt_Adapter's SELECT,
    ''' applies them, and reloads the grid. Comando is not read. It exits silently while Salvar is
    ''' disabled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' SendKeys only queues the TAB. The DoEvents below processes it, which moves focus off
            ' the current control so that control's Validating handler runs before the
            ' ErrorProvider check.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Any control still marked by the shared ErrorProvider blocks the save and gets the
            ' focus.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Moving the current position commits the row being edited into the DataTable before
            ' Update reads its changes.
            Bs_Pesquisa.MoveNext()

            'Cria CommandBuilder para montar comandos de Inserção, atualização e exclusão
            Dim cmdBuilder As OleDbCommandBuilder = New OleDbCommandBuilder(Dt_Adapter)
            Dim dtDados As System.Data.DataTable
            ' GetChanges returns Nothing when no row was added, edited or deleted.
            dtDados = Ds_Pesquisa.Tables("TBL_MATERIAIS_METAS").GetChanges

            'Relaciona Adapter com DataSet
            Dt_Adapter.Update(Ds_Pesquisa, "TBL_MATERIAIS_METAS")
            ' Marks every row unchanged so the same edits are not sent again. The reload below
            ' fetches the stored state anyway.
            Ds_Pesquisa.AcceptChanges()

            ' The reload builds a new Dt_Adapter and rebinds the grid, and then the cursor returns
            ' to the first row.
            Carrega_Grid_Itens()
            Bs_Pesquisa.MoveFirst()

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            st_Status.Text = "Pronto."

        Catch Exception As Exception
            ' State 1 is ADODB's open state. AcceptChanges is skipped on failure, so the DataSet
            ' keeps the rows that were not saved.
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.CancelUpdate()
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Resets the screen for a new goal but keeps the year the user typed. The year is read before
    ''' Type_Cast and put back only if it is numeric. The branch code and name are then refilled
    ''' from the session. With Comando 2 it first closes TbMateriais_FornecedorItens; every caller
    ''' in this form passes 0.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then
                If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            End If
            Dim Ano_Filtro As String = txt_NrAno.Text

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            ' A typed year survives the reset, while blank or non-numeric text is not restored.
            If IsNumeric(Ano_Filtro) Then txt_NrAno.Text = Ano_Filtro
            ' The branch always comes from the session's Codigo_Filial, never from an earlier
            ' entry in the field.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial

            st_Status.Text = "Pronto."
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every goal of the session's company and branch, ordered by CD_META, and binds it to
    ''' the grid through Bs_Pesquisa. The SELECT adds three constant text columns that supply the
    ''' '&lt;', '&gt;' and 'Remover' cell captions; they are not table columns. A new adapter is
    ''' built from the connection string on every call, so Gravar always works with the latest
    ''' query.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim strSql As String = ""

            strSql = "SELECT CD_META, CD_MATERIAL, DS_MATERIAL, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, " _
                    & "DT_ATUALIZACAO, NR_ANO, VL_JANEIRO, VL_FEVEREIRO, VL_MARCO, VL_ABRIL, VL_MAIO, " _
                    & "VL_JUNHO, VL_JULHO, VL_AGOSTO, VL_SETEMBRO, VL_OUTUBRO, VL_NOVEMBRO, VL_DEZEMBRO, " _
                    & "'<' AS BTN_ANTERIOR, '>' AS BTN_PROXIMO, 'Remover' AS BTN_EXCLUIR_META " _
                    & "FROM TBL_MATERIAIS_METAS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " _
                    & "AND (CD_FILIAL = " & Codigo_Filial & ") ORDER BY CD_META"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Clearing first is needed because Fill adds rows to an existing table, so a reload
            ' would otherwise duplicate every goal.
            Ds_Pesquisa.Clear()

            ''Cria DataAdapter
            Dt_Adapter = New OleDb.OleDbDataAdapter(strSql, ConexaoBd.CnBanco.ConnectionString)

            'Atrela a correspondencia do Adapter com DataSet
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_MATERIAIS_METAS")
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_MATERIAIS_METAS").TableName

            dgv_Detalhamento.DataSource = Bs_Pesquisa
            ' An empty result only shows a status message, and the grid stays bound to the empty
            ' table.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.Focus()
            End If

            Call Loading_Fim(False)

            ' Set on every reload from X_EXCLUIR alone, replacing whatever Controla_Botoes last
            ' set on this column.
            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
            Else
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            End If

            strSql = String.Empty
            st_Status.Text = "Pronto."

        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the year and delete headers and right-aligns the twelve month headers. Each column
    ''' is looked up by name, so a missing designer column makes this throw, and Trata_Erros reports
    ''' it.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("NR_ANO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_JANEIRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_FEVEREIRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_MARCO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ABRIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_MAIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_JUNHO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_JULHO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_AGOSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_SETEMBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_OUTUBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_NOVEMBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DEZEMBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Turned off after the existing columns are set up, so later binding in
            ' Carrega_Grid_Itens adds no columns for the other selected fields such as CD_USUARIO
            ' or DT_CADASTRO.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Closes each ADODB recordset that is still open (State 1) before dropping its reference, then
    ''' passes the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Metas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            TbMateriais_FornecedorItens = Nothing
            If TbMateriais_Fornecedor_Total.State = 1 Then TbMateriais_Fornecedor_Total.Close()
            TbMateriais_Fornecedor_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatch point for the form's actions, reached both by shortcuts and by the
    ''' keystrokes that the toolbar buttons send. Each branch needs Shift to be up (e.Shift = 0
    ''' means False). e.Handled stays False, so the key still reaches the focused control.
    ''' </summary>
    Private Sub frm_Materiais_Metas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_METAS", "SEL_EMPRESAS_FILIAIS_METAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Metas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen has set frm_Nome to "CHAMOU_CADASTRO" with a positive Codigo_Pesquisado,
    ''' it returns before any grid work. Otherwise the headers are aligned, and AutoGenerateColumns
    ''' turned off, before the first load binds the grid.
    ''' </summary>
    Private Sub frm_Materiais_Metas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"          'Chamou alguma tela para vinculo com este formulario
                    If Codigo_Pesquisado > 0 Then Exit Sub
            End Select

            Call Alinha_Header()
            Call Carrega_Grid_Itens()

            ' The year box gets focus only when Novo left it enabled; focusing a disabled control
            ' would do nothing.
            Me.WindowState = FormWindowState.Maximized
            If txt_NrAno.Enabled Then
                txt_NrAno.Focus()
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions come first because Novo reaches Controla_Botoes, which reads
    ''' TbPermissoes. The recordsets then get the shared connection, the branch name is read once,
    ''' and Novo(0) puts the form into the new-record state. The grid itself is filled later, in
    ''' Shown.
    ''' </summary>
    Private Sub frm_Materiais_Metas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbMateriais_FornecedorItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbMateriais_Fornecedor_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The filter uses both the branch and company codes, so the name shown belongs to the
            ' session's branch of this company.
            Ds_Filial = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Call Novo(0)

            If txt_NrAno.Enabled Then
                txt_NrAno.Focus()
            End If

        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with X_Alterar are asked about saving, and only while btn_Editar is disabled. Yes
    ''' saves, No clears the shared ErrorProvider (and disposes the form when the MDI parent is
    ''' closing), and Cancel keeps the form open. After that, any remaining ErrorProvider mark
    ''' cancels the close, so a save that failed validation keeps the form open.
    ''' </summary>
    Private Sub frm_Materiais_Metas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter at this prompt keeps the
                    ' form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel + +MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Busca_Descricao_Tecla names the key for Cd_Novo, and the braces form SendKeys syntax for it.
    ''' The click therefore follows the same KeyDown path and guards as the keyboard shortcut; the
    ''' other buttons below work the same way.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' The KeyDown handler in this form has no branch for Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces a DBNull left in any validated cell with 0, so a cleared month is saved as zero.
    ''' This runs for every column, not just the months.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Having any handler suppresses the DataGridView's default error message box for formatting
    ''' and commit errors.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError

    End Sub

    ''' <summary>
    ''' The grid reuses the same editing control across cells, so removing the handler before adding
    ''' it keeps exactly one Grid_Numeros_Decimal subscription instead of stacking one per edit.
    ''' </summary>
    Private Sub dgv_Detalhamento_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub


    ''' <summary>
    ''' Deletes the current row's goal only when btn_Editar is disabled, the user holds X_EXCLUIR
    ''' and the grid has rows. Clicks on any other column only change the status text.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            If btn_Editar.Enabled = True Then Exit Sub
            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            '-- Se clicar em Excluir --
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then
                ' The prompt names the material and year from the current row; answering No leaves
                ' everything unchanged.
                If MsgBox("Confirma Remover Meta do Produto " & dgv_Detalhamento.CurrentRow.Cells("DS_MATERIAL").Value & " - " & dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Meta do Produto."
                Application.DoEvents()

                ' Runs directly on the ADODB connection, matching on CD_META and CD_MATERIAL and
                ' bypassing the DataSet. The reload below clears the DataSet, so any grid edits
                ' not yet saved are discarded.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_METAS WHERE CD_META = " & dgv_Detalhamento.CurrentRow.Cells("CD_META").Value & " AND CD_MATERIAL = " & dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value)

                Call Carrega_Grid_Itens()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-log search only once a numeric year is present, with frm_Nome set to this
    ''' form's name before opening.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_NrAno.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Inserts one goal row for the typed year and material. Both must be numeric, no ErrorProvider
    ''' mark may remain, the year may not be below the login year, and no row may already exist for
    ''' the same company, branch, material and year. The INSERT carries no month values. Afterwards
    ''' the screen is reset, pending grid edits are saved, and the grid is reloaded with the cursor
    ''' on January of the last row.
    ''' </summary>
    Private Sub Gravar_Meta()
        Try
            If Not IsNumeric(txt_NrAno.Text) Then Exit Sub
            If Not IsNumeric(txt_Material.Text) Then Exit Sub

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The string is compared with an Integer, so VB converts the text to a number first. A
            ' year one below the login year is refused, while the current year passes.
            If txt_NrAno.Text < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Meta Existe."
            Application.DoEvents()

            ' Any count above zero means this material already has a goal for that year in this
            ' branch.
            Dim x As Long = Busca_Count("TBL_MATERIAIS_METAS", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_MATERIAL = " & txt_Material.Text & ") AND (NR_ANO = " & txt_NrAno.Text & ")")
            If x > 0 Then
                MsgBox("Já Existe uma Meta para o Ano/Produto Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_Material.Focus()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()

            ' The year and material were checked as numeric above. Only the description is quoted,
            ' with its single quotes doubled, and goals always go to the session's Codigo_Filial.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_METAS (" _
                                      & "    CD_EMPRESA, " _
                                      & "    CD_FILIAL, " _
                                      & "    NR_ANO, " _
                                      & "    CD_USUARIO, " _
                                      & "    CD_USUARIOAT, " _
                                      & "    CD_MATERIAL, " _
                                      & "    DS_MATERIAL" _
                                      & ")VALUES " _
                                      & "(" & Codigo_Empresa & ", " _
                                      & "" & Codigo_Filial & ", " _
                                      & "" & txt_NrAno.Text & ", " _
                                      & "" & Codigo_Usuario & ", " _
                                      & "" & Codigo_Usuario & ", " _
                                      & "" & txt_Material.Text & ", " _
                                      & "'" & Replace(lbl_Material.Text, "'", "''") & "')")

            ' Novo runs first because Controla_Botoes(1) turns Salvar on for users with X_INCLUIR;
            ' without that, Gravar would return at once. Gravar also reloads the grid, and the
            ' next call loads it once more.
            Call Novo(0)
            Call Gravar(0)

            Call Carrega_Grid_Itens()
            If dgv_Detalhamento.RowCount > 0 Then
                ' Puts the cursor on the last row's January cell so the monthly values can be
                ' typed next.
                dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("VL_JANEIRO")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Adicionar_Intervalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adicionar_Intervalo.Click
        Call Gravar_Meta()
    End Sub

    Private Sub txt_NrAno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAno.GotFocus
        Call ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)
    End Sub

    Private Sub txt_NrAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAno.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAno.LostFocus
        Call SemFocus(Me, txt_NrAno, 1)
    End Sub

    ''' <summary>
    ''' Moves the grid cursor after an edit (True) or an Enter outside edit mode (False). On rows
    ''' other than the last, it queues keystrokes with SendKeys. At VL_DEZEMBRO it wraps to
    ''' VL_JANEIRO of the current row, or on the last row hands focus to txt_NrAno. Any exception is
    ''' swallowed, for example when no cell is current.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)
        Try
            If Enter_Coluna = True Then
                Application.DoEvents()                                  'Sai do Modo de Edição da Grid
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then  'Verifica se a Coluna que está é diferente da Ultima
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.Rows.Count - 1 Then   'Se for diferente da ultima linha da Grid
                        ' UP offsets the grid's move to the next row after an Enter commit, and
                        ' RIGHT steps to the next month.
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")
                    Else
                        SendKeys.Send("{RIGHT}")   'se for a Ultima Linha da Grid vai para a Próxima Coluna
                    End If
                Else
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then   'Se for diferente da ultima linha da Grid
                        ' Sets CurrentCell directly to wrap to January on the same row.
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            Else 'Shift + Tab
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then  'Verifica se a Coluna que está é diferente da Ultima
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then   'Verifica se a Linha Atual é diferente da Ultima da Grid
                        SendKeys.Send("{UP}")
                    End If
                Else
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then   'Verifica se a Linha Atual é diferente da Ultima da Grid
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                        ' Wraps to January, then a queued LEFT moves one column back from it.
                        SendKeys.Send("{LEFT}")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgv_Detalhamento_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        ' Every committed cell edit advances the cursor through the True path.
        Set_Coluna_Grid(True)
    End Sub

    Private Sub dgv_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter pressed outside edit mode takes the False path.
            Set_Coluna_Grid(False)
        End If
    End Sub

    Private Sub txt_Material_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material.GotFocus
        Call ComFocus(Me, txt_Material, "Código do Produto.", 1)
    End Sub

    Private Sub txt_Material_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material.LostFocus
        Call SemFocus(Me, txt_Material, 1)
    End Sub

    Private Sub txt_Material_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Material.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Material_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Material.KeyDown
        Try
            ' The search key opens the same material search as the button, including its insert
            ' attempt.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Material_Click(sender, e)
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the material code against TBL_MATERIAIS. An unknown code sets an error mark and
    ''' cancels validation, which keeps focus in the field. A known code fills lbl_Material and
    ''' immediately tries Gravar_Meta, so leaving the field with a valid code can insert a goal.
    ''' Non-numeric text clears the label and the mark instead.
    ''' </summary>
    Private Sub txt_Material_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Material.Validating
        Try
            If IsNumeric(txt_Material.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim TbMaterial As New ADODB.Recordset
                Dim strSql As String = ""

                With TbMaterial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                strSql = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & txt_Material.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbMaterial, strSql)
                strSql = String.Empty

                If TbMaterial.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Material, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Material.Text = TbMaterial.Fields("DS_MATERIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Material, "", ErrorIconAlignment.MiddleLeft)
                    ' Gravar_Meta writes lbl_Material into DS_MATERIAL, so the label must be
                    ' filled before this call.
                    Call Gravar_Meta()
                End If
                TbMaterial.Close()
                TbMaterial = Nothing
            Else
                lbl_Material.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Material, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the material search with frm_Nome ending in "_Produtos". If txt_Material then holds a
    ''' numeric code, the goal insert is tried at once. If Validating already inserted a goal for
    ''' the same code and year, the Busca_Count check refuses this second insert.
    ''' </summary>
    Private Sub btn_Material_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Material.Click
        Try
            frm_Nome = Me.Name & "_Produtos"
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            If IsNumeric(txt_Material.Text) Then
                Gravar_Meta()
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the material field, against TBL_EMPRESAS_FILIAIS for Codigo_Empresa,
    ''' but it inserts nothing. Text equal to txt_DescCampo skips the check. Goals are always
    ''' written for the session's Codigo_Filial, not for this field's value.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbFilial As New ADODB.Recordset
                Dim strSql As String = ""
                With TbFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                strSql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbFilial, strSql)
                strSql = String.Empty
                If TbFilial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbFilial.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbFilial.Close()
                TbFilial = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            Call Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the shared frm_Nome and Codigo_Pesquisado before opening frm_Filial as an MDI child. A
    ''' non-numeric code leaves Codigo_Pesquisado at its previous value.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Filial.Text) Then
            Codigo_Pesquisado = ed_Filial.Text
        End If
        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    ''' <summary>
    ''' Same hand-off as the branch link, opening frm_Materiais with the typed material code when it
    ''' is numeric.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Material.Text) Then
            Codigo_Pesquisado = txt_Material.Text
        End If

        Call CentraMDIFilho(frm_Principal, frm_Materiais, 0)
    End Sub

End Class
