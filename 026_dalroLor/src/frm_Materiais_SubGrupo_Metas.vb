' Maintains yearly targets per material subgroup for the login company and branch. A new target
' row is inserted directly with SQL once a year and a subgroup are entered. Its twelve monthly
' values are then edited in dgv_Detalhamento, and Gravar sends those grid edits back through an
' OleDbDataAdapter and command builder. The grid is bound through Bs_Pesquisa to the Ds_Pesquisa
' table, and Carrega_Grid_Itens refills that table and rebuilds Dt_Adapter on every reload, so a
' save always uses the adapter of the last load. Toolbar buttons only send shortcut keystrokes,
' which the form's KeyDown handler maps to its actions. The permission row in TbPermissoes is
' opened first in Load and read afterwards by Controla_Botoes, the grid reload, the remove click
' and FormClosing, so it must be open before any of them run.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridView

Public Class frm_Materiais_SubGrupo_Metas
    ''' <summary>
    ''' Given the shared connection and a client cursor in Load. It is closed by Novo(2), has a
    ''' pending update cancelled when Gravar fails, and is released when the form closes.
    ''' </summary>
    Private TbMateriais_FornecedorItens As New ADODB.Recordset
    Private TbMateriais_Fornecedor_Total As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's permission row for this form. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags decide which buttons and grid actions are enabled. It is filled by
    ''' Get_Permissao_Usuario in Load and closed in FormClosed.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Branch description, read once in Load and written to lbl_Filial each time Novo resets the
    ''' form.
    ''' </summary>
    Private Ds_Filial As String = ""
    ''' <summary>
    ''' Ds_Pesquisa holds table TBL_MATERIAIS_SUBGRUPO_METAS, Bs_Pesquisa binds it to the grid, and
    ''' Dt_Adapter is the adapter that filled it. Carrega_Grid_Itens replaces all three together, so
    ''' the Update in Gravar matches the rows on screen.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Screen snapshots for the change history. Controla_Botoes(1) resets both to a single element,
    ''' and case 4 writes a history entry only when the previous snapshot has more than one element.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    '
    Private Function Get_Permissao_User_OLD() As Byte
        ' Queries the permission view for this form's name and the user code into the shared
        ' TbPermissoes recordset, so it loads the same row the rest of the form reads.
        Try
            '
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '
            Dim Shl_Sql As String
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            '
            Shl_Sql = "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO_METAS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Shl_Sql)
            '
            Shl_Sql = String.Empty
            ' When all three flags are False the user can only view, so the caption is tagged as
            ' read-only. If any one flag is True the title is left unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
        '
    End Function
    ''' <summary>
    ''' Takes the toolbar icons from frm_Principal's shared image list by fixed index, so reordering
    ''' that list changes which icon each button shows. An index past the end of the list raises an
    ''' error that Trata_Erros reports, and the buttons after it keep no new image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Sets the editing mode: 1 prepares a new entry, 3 enters edit mode, and 4 returns to browsing
    ''' after a save or cancel. A user with none of the three permissions gets the locked layout
    ''' whatever Comando is. With at least one permission, any other Comando value changes nothing
    ''' but the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            '
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            '            
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                ' BTN_EXCLUIR_META's ReadOnly flag is set on every path through this method. The
                ' remove click handler also checks X_EXCLUIR and the Edit button on its own.
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        End If
                        ' Starting a new entry discards both snapshots, so the next case 4 has
                        ' nothing to compare with and records no history.
                        ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        'Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                            Else
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        'Salvar & Cancelar
                        Call Habilita_Campo(2, Me)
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
                        ' Example: after case 1 both arrays have length 1. The first case 4 skips
                        ' the history write and only stores the snapshot. A later case 4 compares
                        ' the new snapshot with it and writes the difference through
                        ' Grava_Vetor_Dados_Tela, keyed by the year text.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_SUBGRUPO_METAS", txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            '
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Calls Gravar first so pending grid edits are saved before printing; Gravar returns at once
    ''' when saving is disabled. The report is set up only when the grid has rows, and its filter
    ''' formula is passed through the shared Ds_Formula_Relatorio using the global branch code.
    ''' </summary>
    Private Sub Relatorio()
        Try
            '
            Call Gravar(0)
            '
            If dgv_Detalhamento.RowCount > 0 Then
                '
                st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial
                Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra")
            End If
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' The shortcut is ignored while the Edit button is disabled, so the keyboard and the toolbar
    ''' follow the same rule.
    ''' </summary>
    Private Sub Alterar()
        Try
            '
            If btn_Editar.Enabled = False Then Exit Sub
            '
            Call Controla_Botoes(3) 'Aqui esta Alterando. Comando = 3 - Alterar.
            '
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form through Type_Cast and then goes back to new-entry mode with
    ''' Controla_Botoes(1), not to browsing mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            '
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Salva um Registro
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ' Saves the edits made in the grid. It does nothing while btn_Salvar is disabled, so
        ' Relatorio and Gravar_Meta can call it without checking the mode first.
        Try
            '
            If btn_Salvar.Enabled = False Then Exit Sub
            '
            SendKeys.Send("{TAB}")
            ' DoEvents processes the TAB queued just above. This moves focus off the current
            ' control, so its Validating runs before the ErrorProvider check.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            '
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any control that still carries an error message blocks the whole save, before
                ' the adapter is touched.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                ' MoveNext ends the edit of the current binding row, so that row is included in
                ' the changes sent to the database. OleDbCommandBuilder derives its write commands
                ' from Dt_Adapter's SELECT, so that SELECT must keep returning a key column of the
                ' table.
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                '
                Call Loading_Inicia(False)
                '
                'Define a Próxima Coluna do Grid para Atualizar o Banco de Dados com o Último Registro.
                Bs_Pesquisa.MoveNext()
                '
                'Cria o objeto CommandBuilder para executar as Colunas Editadas.
                Dim Objeto_SQL As New OleDbCommandBuilder(Dt_Adapter)
                '
                'Cria um DataTable para Armazenar as Alterações ocorridas. A "GetChanges" Retorna apenas as Colunas alteradas.
                Dim Ds_Alteracao As DataTable = Ds_Pesquisa.Tables("TBL_MATERIAIS_SUBGRUPO_METAS").GetChanges
                '
                'Atualiza o Banco de Dados com as Colunas Modificadas ou Adicionadas
                Dt_Adapter.Update(Ds_Pesquisa, "TBL_MATERIAIS_SUBGRUPO_METAS")
                '
                'Aceita as Alterações na Pesquisa.
                Ds_Pesquisa.AcceptChanges()
                'Atualiza a Grid
                Call Carrega_Grid_Itens()
                '
                'Aponta para o Primeiro Registro do Bs_Pesquisa.
                Bs_Pesquisa.MoveFirst()
                '
                Call Loading_Fim(False)
                ' This line is reached only when Update did not throw. A failure goes to the Catch
                ' below, which also cancels a pending update on TbMateriais_FornecedorItens if
                ' that recordset is open.
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            End If
            '
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbMateriais_FornecedorItens.CancelUpdate()
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Comando 2 also closes TbMateriais_FornecedorItens; every call in this form passes 0.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            '
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            '
            If Comando = 2 Then
                If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbMateriais_FornecedorItens.Close()
                End If
            End If
            '
            Dim Ano As String = txt_NrAno.Text
            ' The year is read before Type_Cast and written back afterwards when numeric. After
            ' Gravar_Meta inserts a target, the next subgroup can therefore be entered for the
            ' same year without retyping it.
            Call Type_Cast(Me)
            '
            Call Controla_Botoes(1)
            '
            If IsNumeric(Ano) Then
                txt_NrAno.Text = Ano
            End If
            ' The branch field always returns to the login branch, and its description comes from
            ' the Ds_Filial value cached in Load rather than from a new query.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial
            '
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Carrega as Metas para o Grid
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        ' Rebuilds the grid for the global company and branch codes; the value in ed_Filial plays
        ' no part. The constant columns '<', '>' and 'Remover' supply the text of the grid's
        ' button cells. Ds_Pesquisa is cleared and refilled on every call, so an unsaved grid edit
        ' is lost, which is why Gravar_Meta saves before it reloads.
        Try
            Dim mSqlString As String = ""
            '
            mSqlString = "SELECT CD_META, CD_SUBGRUPO, DS_SUBGRUPO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, NR_ANO, VL_JANEIRO, VL_FEVEREIRO, VL_MARCO, VL_ABRIL, VL_MAIO, VL_JUNHO, VL_JULHO, VL_AGOSTO, VL_SETEMBRO, VL_OUTUBRO, VL_NOVEMBRO, VL_DEZEMBRO, '<' AS BTN_ANTERIOR, '>' AS BTN_PROXIMO, 'Remover' AS BTN_EXCLUIR_META FROM TBL_MATERIAIS_SUBGRUPO_METAS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") ORDER BY CD_META"
            '
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            Ds_Pesquisa.Clear()
            ' This adapter constructor takes a connection string, so the adapter works through its
            ' own connection built from CnBanco's string, not through CnBanco itself.
            Dt_Adapter = New OleDbDataAdapter(mSqlString, CnBanco.ConnectionString)
            'declara qual é a Tabela que o objeto OleDbDataAdapter deve sincronizar.
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_MATERIAIS_SUBGRUPO_METAS")
            'Relaciona o Bs_Pesquisa ao Ds_Pesquisa.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            'Define que a “Propriedade DataMembro” irá acessar o Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_MATERIAIS_SUBGRUPO_METAS").TableName
            dgv_Detalhamento.DataSource = Bs_Pesquisa
            '
            If Not dgv_Detalhamento.RowCount > 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.Focus()
            End If
            '
            Call Loading_Fim(False)
            '
            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
            Else
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            End If
            mSqlString = String.Empty
            '
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Colunas Númericas do Grid
    ''' </summary>
    Private Sub Alinha_Header()
        ' Looks the columns up by name before the grid is first bound, because Shown calls this
        ' ahead of Carrega_Grid_Itens. These columns must therefore already exist on
        ' dgv_Detalhamento; a missing name throws, and the headers after it are left as they are.
        Try
            '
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
            ' AutoGenerateColumns is turned off right after this, so binding fills only the
            ' columns already defined on the grid and adds none for the other fields of the query.
            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            '
            dgv_Detalhamento.AutoGenerateColumns = False
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Each recordset is closed only when open, since ADODB raises an error when Close is called on
    ''' a closed recordset. The form is then passed to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_SubGrupo_Metas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            '
            If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbMateriais_FornecedorItens.Close()
            TbMateriais_FornecedorItens = Nothing
            '
            If TbMateriais_Fornecedor_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbMateriais_Fornecedor_Total.Close()
            TbMateriais_Fornecedor_Total = Nothing
            '
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatch point for the toolbar, because each button click sends the key that this
    ''' handler matches. Keys pressed with Shift are ignored, and Handled stays False so the key
    ''' still reaches the focused control.
    ''' </summary>
    Private Sub frm_Materiais_SubGrupo_Metas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            '
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_SUBGRUPO_METAS", "SEL_EMPRESAS_FILIAIS_METAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    Private Sub frm_Materiais_SubGrupo_Metas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Passes each KeyPress the form receives to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' If another form opened this one with the shared frm_Nome set to "CHAMOU_CADASTRO" and a
    ''' positive Codigo_Pesquisado, nothing is loaded. In every other case the headers are aligned
    ''' before the grid is filled, because Alinha_Header turns off AutoGenerateColumns ahead of the
    ''' first bind.
    ''' </summary>
    Private Sub frm_Materiais_SubGrupo_Metas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                    Else
                        Call Alinha_Header()
                        Call Carrega_Grid_Itens()
                        Me.WindowState = FormWindowState.Maximized
                        If txt_NrAno.Enabled = True Then
                            txt_NrAno.Focus()
                        End If
                    End If
                Case Else
                    Call Alinha_Header()
                    Call Carrega_Grid_Itens()
                    Me.WindowState = FormWindowState.Maximized
                    If txt_NrAno.Enabled = True Then
                        txt_NrAno.Focus()
                    End If
            End Select
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. The permission row must be open before Novo(0), because Novo calls
    ''' Controla_Botoes, which reads its flags. Ds_Filial must also be read before Novo writes it to
    ''' lbl_Filial.
    ''' </summary>
    Private Sub frm_Materiais_SubGrupo_Metas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            '
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            '
            With TbMateriais_FornecedorItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            '
            With TbMateriais_Fornecedor_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            '
            Ds_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)
            Call Novo(0)
            '
            If txt_NrAno.Enabled = True Then
                txt_NrAno.Focus()
            End If
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' The unsaved-changes prompt appears only for users with X_Alterar, and only while btn_Editar
    ''' is disabled, that is, in new-entry or edit mode. Yes saves, Cancel keeps the form open, and
    ''' No clears the errors and, when the MDI parent is closing, disposes the form directly.
    ''' </summary>
    Private Sub frm_Materiais_SubGrupo_Metas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then 'Changing
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Yes
                            Call Gravar(0)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                'Fecha usando Me.Dispose() porque de erro com o Me.Close()
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Whenever this line is reached, closing is cancelled if any control still has an
                ' error message. A save refused by validation therefore keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button turns its shortcut code into a key name with Busca_Descricao_Tecla and
    ''' sends that key. The action then runs through the KeyDown handler, with the same Shift check
    ''' and enabled-button tests as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A cell left empty is stored as 0, so no validated cell stays DBNull. For example, clearing
    ''' VL_MARCO and leaving the cell turns it into 0. This applies to whichever column was
    ''' validated.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
        End If
    End Sub
    ''' <summary>
    ''' An empty handler stops the DataGridView from showing its default error dialog when a typed
    ''' value cannot be converted.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError
    End Sub
    ''' <summary>
    ''' The grid reuses its editing control between cells, so the handler is removed before it is
    ''' added, keeping exactly one Grid_Numeros_Decimal subscription. It is attached to the editor
    ''' of every column.
    ''' </summary>
    Private Sub dgv_Detalhamento_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub
    ''' <summary>
    ''' Removal works only while btn_Editar is disabled and the user has X_EXCLUIR, and only for
    ''' clicks in BTN_EXCLUIR_META. The current row is deleted directly in the database by its
    ''' CD_META and CD_SUBGRUPO. The grid is then reloaded, which also drops unsaved edits in the
    ''' other rows.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            '
            If btn_Editar.Enabled = False AndAlso TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                '
                If dgv_Detalhamento.RowCount > 0 Then
                    '
                    frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                    Application.DoEvents()
                    'Apaga o Registro.
                    '
                    If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then
                        ' Answering No leaves both the database and the grid untouched.
                        If MsgBox("Confirma Remover Meta do SubGrupo " & dgv_Detalhamento.CurrentRow.Cells("DS_SUBGRUPO").Value & " - " & dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                        '
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Meta do SubGrupo."
                        Application.DoEvents()
                        Dim SqlString As String = "DELETE FROM DBO.TBL_MATERIAIS_SUBGRUPO_METAS WHERE CD_META = " & dgv_Detalhamento.CurrentRow.Cells("CD_META").Value & " AND CD_SUBGRUPO = " & dgv_Detalhamento.CurrentRow.Cells("CD_SUBGRUPO").Value
                        CnBanco.Execute(SqlString)
                        'Atualiza o GRID de Itens
                        Call Carrega_Grid_Itens()
                        '
                    End If
                    frm_Principal.st_Status.Text = "Pronto."
                    '
                End If
                '
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The change-log search opens only once a numeric year is present, and frm_Nome is set to this
    ''' form's name before it opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        '
        If IsNumeric(txt_NrAno.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
        '
    End Sub
    ''' <summary>
    ''' Inserts a new target row for the typed year and the chosen subgroup. A non-numeric year or
    ''' subgroup ends it silently, so the validation and lookup paths can call it on every change.
    ''' ErrorProvider messages still pending, a year below the year of Dt_Servidor_Login, or an
    ''' existing row for the same company, branch, subgroup and year stop it with a message.
    ''' </summary>
    Private Sub Gravar_Meta()
        Try
            '
            If IsNumeric(txt_NrAno.Text) = False Then Exit Sub
            If IsNumeric(txt_SubGrupo.Text) = False Then Exit Sub
            '
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '
            If CDbl(txt_NrAno.Text) < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Meta Existe."
            Application.DoEvents()
            '
            If Busca_Count("TBL_MATERIAIS_SUBGRUPO_METAS", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ") AND (NR_ANO = " & txt_NrAno.Text & ")") > 0 Then
                ' This duplicate check also keeps the three callers (subgroup validation, the
                ' lookup button and the add button) from inserting the same target twice when more
                ' than one of them fires.
                MsgBox("Já Existe uma Meta para o Ano/SubGrupo Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_SubGrupo.Focus()
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()
            '
            Dim SqlString As String = "INSERT INTO DBO.TBL_MATERIAIS_SUBGRUPO_METAS (" & _
                                      "    CD_EMPRESA," &
                                      "    CD_FILIAL," &
                                      "    NR_ANO," &
                                      "    CD_USUARIO," &
                                      "    CD_USUARIOAT," &
                                      "    CD_SUBGRUPO," &
                                      "    DS_SUBGRUPO" &
                                      ")" &
                                      "VALUES " &
                                      "                                      (" & Codigo_Empresa & ", " &
                                                                                  Codigo_Filial & ", " &
                                                                                  txt_NrAno.Text & ", " &
                                                                                  Codigo_Usuario & ", " &
                                                                                  Codigo_Usuario & ", " &
                                                                                  txt_SubGrupo.Text & ", '" &
                                                                                  Replace(lbl_SubGrupo.Text, "'", "''") & "')"
            ' Only the keys, the user codes and the subgroup description are inserted; the monthly
            ' VL_ columns are left to the table and filled later through the grid and Gravar.
            ' Quotes in the description are doubled so they stay inside the SQL literal.
            CnBanco.Execute(SqlString)
            '
            Call Novo(0)
            ' Novo resets the form but keeps the year. Gravar then writes the pending edits of the
            ' old grid before Carrega_Grid_Itens discards them. Gravar only runs if Novo left
            ' btn_Salvar enabled, which requires X_INCLUIR.
            Call Gravar(0)
            'Atualiza o GRID de Itens
            Call Carrega_Grid_Itens()
            If dgv_Detalhamento.RowCount > 0 Then
                ' ORDER BY CD_META puts the row with the highest CD_META last. The cursor moves to
                ' that row's January value, ready for typing.
                dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("VL_JANEIRO")
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
            '
        End Try
    End Sub
    Private Sub btn_Adicionar_Intervalo_Click(sender As Object, e As EventArgs) Handles btn_Adicionar_Intervalo.Click
        '
        Call Gravar_Meta()
        '
    End Sub
    Private Sub txt_NrAno_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrAno.GotFocus
        Call ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)
    End Sub
    Private Sub txt_NrAno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAno.KeyPress
        ' NumerosD receives the typed character code and the active control's current text, and
        ' the code it returns replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_NrAno_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrAno.LostFocus
        Call SemFocus(Me, txt_NrAno, 1)
    End Sub
    ''' <summary>
    ''' Makes Enter move across the months instead of down the rows. Enter_Coluna is True after a
    ''' cell edit ends, and False for Enter pressed without an edit. SendKeys only queues
    ''' keystrokes, so they are processed after the grid finishes its own handling of the current
    ''' key.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)
        ' Any exception here, for example when no cell is current, is ignored without a message.
        Try
            '
            If Enter_Coluna Then
                '
                Application.DoEvents()
                '
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    ' Outside December and above the last row, UP then RIGHT is queued, undoing
                    ' the grid's move to the next row and advancing one month. On the last row
                    ' there is no move down to undo, so only RIGHT is sent.
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.Rows.Count - 1 Then
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")
                    Else
                        SendKeys.Send("{RIGHT}")
                    End If
                Else
                    ' From December the cursor goes to the January cell of the current row. On the
                    ' last row it goes to txt_NrAno instead, so a new target can be started.
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                        '
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
                '
            Else
                '
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        SendKeys.Send("{UP}")
                    End If
                Else
                    ' Without an edit, December also jumps to the January cell of the current row,
                    ' and a LEFT is queued after it.
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                        SendKeys.Send("{LEFT}")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            End If
            '
        Catch ex As Exception
            '
        End Try
    End Sub
    Private Sub dgv_Detalhamento_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        '
        Call Set_Coluna_Grid(True)
        '
    End Sub
    Private Sub dgv_Detalhamento_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        '
        If e.KeyCode = Keys.Enter Then
            Call Set_Coluna_Grid(False)
        End If
        '
    End Sub
    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub
    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub
    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The lookup key opens the same subgroup search as the button beside the field,
            ' including the insert attempt that follows it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric code is checked against TBL_MATERIAIS_SUBGRUPO. An unknown code sets the error and
    ''' cancels, so focus stays in the field. A known code fills lbl_SubGrupo and immediately tries
    ''' the insert through Gravar_Meta. Any other text, including empty, clears both the label and
    ''' the error and lets focus leave.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()
                Dim Shl_Sql As String
                Dim TbSubGrupos As New ADODB.Recordset
                With TbSubGrupos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Shl_Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbSubGrupos, Shl_Sql)
                Shl_Sql = String.Empty
                If TbSubGrupos.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_SubGrupo.Text = TbSubGrupos.Fields("DS_SUBGRUPO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    '
                    Call Gravar_Meta()
                    '
                End If
                ' The lookup recordset is local to this handler and is closed on both the found
                ' and the not-found paths.
                TbSubGrupos.Close()
                TbSubGrupos = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
            ' If txt_SubGrupo holds a numeric code once Centra_Pesquisa returns, the insert is
            ' attempted, whether or not the search changed the code.
            If IsNumeric(txt_SubGrupo.Text) Then
                Call Gravar_Meta()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Only refreshes lbl_Filial and the error state; the grid and the inserts keep using the
    ''' global Codigo_Filial whatever is typed here. Text equal to txt_DescCampo is left alone.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = txt_DescCampo Then
                'Não faz nada.
            ElseIf IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Shl_Sql As String
                Dim TbFilial As New ADODB.Recordset
                With TbFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Shl_Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Shl_Sql)
                Shl_Sql = String.Empty
                If TbFilial.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbFilial.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbFilial.Close()
                TbFilial = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the shared frm_Nome and Codigo_Pesquisado (the same pair this form's Shown handler
    ''' checks) before opening the branch form. A non-numeric field leaves Codigo_Pesquisado at its
    ''' previous value.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Filial.Text) Then
            Codigo_Pesquisado = CLng(ed_Filial.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub
    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked
        ' Same handover as the branch link, using the subgroup code typed in txt_SubGrupo.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_SubGrupo.Text) Then
            Codigo_Pesquisado = CLng(txt_SubGrupo.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Materiais_Grupo, 0)
    End Sub
End Class
