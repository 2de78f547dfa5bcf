' Maintains yearly commission and discount targets for the logged-in company and branch,
' optionally per material subgroup and group, as rows of TBL_EMPRESAS_FILIAIS_METAS_COMISSAO shown
' in an editable grid. Rows are created by a direct INSERT in Gravar_Meta, which runs when a
' subgroup is validated or picked. Their percentages are then edited in the grid and written back
' through an OleDbDataAdapter by Gravar. Carrega_Grid_Itens, Gravar and the Remover click share
' one DataSet, BindingSource and adapter, and every refresh rebuilds them from a fresh query. The
' permission recordset filled in Load decides which buttons and grid actions are enabled, so it
' must be open before Novo and Controla_Botoes run; toolbar clicks send shortcut keys, so actions
' reach the form's KeyDown handler.
Imports ADODB
Imports System.Data.OleDb
Public Class frm_Filial_Metas_Comissao

#Region "ula Vaiaveis"
    '==================== Váriaveis Locais ====================
    Private TbMateriais_FornecedorItens As Recordset = New ADODB.Recordset                                  'Tabela que receberá os dados do Banco   

    Private TbMateriais_Fornecedor_Total As Recordset = New ADODB.Recordset                                  'Tabela que receberá os dados do Banco  

    ''' <summary>
    ''' Holds the current user's rights for this form. The X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' read all over the form expect it to be opened by Get_Permissao_Usuario in Load and to stay
    ''' open until FormClosed.
    ''' </summary>
    Private TbPermissoes As Recordset = New ADODB.Recordset

    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Branch description looked up once in Load; Novo copies it back into lbl_Filial each time a
    ''' new record is started.
    ''' </summary>
    Dim Ds_Filial As String = ""

    ''' <summary>
    ''' Ds_Pesquisa, Bs_Pesquisa and Dt_Adapter are rebuilt together by Carrega_Grid_Itens. Gravar
    ''' relies on Dt_Adapter still holding the last SELECT, so the command builder can derive its
    ''' write commands from it.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Screen snapshots for the change log. A length of 1, as left by ReDim(0), means no previous
    ''' snapshot exists, which Controla_Botoes tests before writing history.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
#End Region

#Region "Rotinas de Navegação"
    '==========================================================================================
    '============================= ***** Rotinas Relatório ==================================
    '==========================================================================================
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            Me.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking database call; the same
            ' pair of lines recurs throughout the form.
            Application.DoEvents()

            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Looks up this form's permission row by form name and user code. When the user holds
            ' none of the insert, delete or alter rights, the read-only suffix is appended to the
            ' window title.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = " & "'" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            'se for somente leitura, exibe no título
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - " & "SOMENTE LEITURA"
            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Icons come by index from the main form's shared image list, so reordering that list
            ' changes the icons on these buttons.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)              'Carrega Imagem do Menu 1
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)              'Carrega Imagem do Menu 2
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)              'Carrega Imagem do Menu 3
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)              'Carrega Imagem do Menu 4
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)              'Carrega Imagem do Menu 5
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)              'Carrega Imagem do Menu 6
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)              'Carrega Imagem do Menu 7
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)              'Carrega Imagem do Menu 8
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the screen state: 1 after Novo or Cancelar, 3 for editing and 4 after a
    ''' save. Any other value changes nothing but the status text. When the user has no write right
    ''' at all, Comando is ignored and the form stays in the disabled layout.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            Me.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Configura Permissões de Botões Operacionais (Simbolos de DISQUETE, +, x e lápis)
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' With no insert, delete or alter right, the fields get mode 2 from Habilita_Campo
                ' and New, Save and Edit are switched off, whatever state was requested.
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = False

            Else
                Select Case Comando

                    Case 1 'Novo + 

                        ' A new record can be saved only with the insert right; without it the
                        ' fields get mode 2 and Save stays off. New and Edit are still switched
                        ' off below, and Cancel is enabled.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = False
                        End If

                        ' Resetting both snapshots to length 1 means the first save after a new
                        ' record writes no history entry. Only later saves, which find a previous
                        ' snapshot, are logged.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar

                        ' Without the alter right this case changes nothing, so every button keeps
                        ' its current state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            ' The ReadOnly flag of the Remover column is set from the delete
                            ' right, separately from the alter right that opened editing.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = True
                            Else
                                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If

                    ' Case 4 returns to view mode: New and Edit follow the insert and alter
                    ' rights, Save and Cancel go off, and a snapshot of the screen is taken for
                    ' the history log.
                    Case 4 'Salvar
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then Me.btn_Novo.Enabled = True Else Me.btn_Novo.Enabled = False
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then Me.btn_Editar.Enabled = True Else Me.btn_Editar.Enabled = False
                        Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        'Carrega Vetor_Dados_Atual()
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: right after New, Anterior has length 1, so this save only
                        ' stores the snapshot. The next save finds Anterior longer than 1 and
                        ' passes both arrays to Grava_Vetor_Dados_Tela, keyed by the year in
                        ' txt_NrAno. Assigning Atual to Anterior afterwards copies the array
                        ' reference, so both names point to one array until Atual is assigned
                        ' again.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            'Grava os Dados da Tela na Tabela de Log_Historico
                            Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO", Me.txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'Carrega Vetor_Dados_Anterior()
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            Me.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' Pending grid edits are saved first. Gravar returns at once when Save is disabled, so
            ' in view mode this call does nothing.
            Gravar(0)

            ' An empty grid produces no report.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Chama tela de escolha dos parametros do relatório.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Define Fórmula de Impressão

            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial

            ' The filter formula is kept in the shared Ds_Formula_Relatorio and limits the report
            ' to the logged-in branch before Centra_Relatorio opens it.
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' Editing starts only from the view state, where Edit is enabled; the shortcut is
            ' ignored otherwise.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            Me.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' Cancel puts the screen in the same state as New: Type_Cast over the form, then
            ' Controla_Botoes(1). Nothing here reloads the grid, so rows already changed in the
            ' DataSet stay as they are until the next refresh.
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Gated by the button state. This also turns the calls from Relatorio, Gravar_Meta and
            ' FormClosing into no-ops outside the new and edit states.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending TAB moves focus off the current control, so its Validating handler runs and
            ' a pending cell edit is committed. The DoEvents call that follows lets the key be
            ' handled before the ErrorProvider check.
            SendKeys.Send("{TAB}")

            'Starta a Gravação
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Pesquisa se existe algum provider aberto
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any field still flagged by the main form's ErrorProvider blocks the save, and
                ' focus goes to the flagged control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            'Efetua movimentação do BindingSource 'Bs_Pesquisa'
            'Está Movimentação irá forçar o Dataset (No Grid) a ficar no mesmo 
            'Registro que ele, evitando erros na hora de gravar o registro.
            Bs_Pesquisa.MoveNext()

            'Abre o Dataset para captura o Registro que será alterado ou incluido. 
            Dim DbAdapter As New OleDbCommandBuilder(Dt_Adapter)

            'Cria os campos necessários na tabela do Dataset
            Ds_Pesquisa.Tables("TBL_EMPRESAS_FILIAIS_METAS_COMISSAO").GetChanges()

            'Realiza O Update, ou seja grava as informações no Dataset
            Dt_Adapter.Update(Ds_Pesquisa, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO")

            'Grava o Registro.
            Ds_Pesquisa.AcceptChanges()

            ' The OleDbCommandBuilder created above attaches to Dt_Adapter and generates its
            ' insert, update and delete commands from the last SELECT. Update then writes the
            ' added, changed and deleted DataSet rows to the table, and AcceptChanges marks them
            ' unchanged. The grid is reloaded so it shows the stored values.
            Call Carrega_Grid_Itens()

            ' The reload leaves the BindingSource on the first row.
            Bs_Pesquisa.MoveFirst()

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Me.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            ' ADO State 1 is adStateOpen, so the recordset is cancelled only when it is open.
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.CancelUpdate()

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 2 also closes the items recordset; Load, Gravar_Meta and the New shortcut all pass
    ''' 0.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            Me.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then

                'fecha a tabela
                If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()

            End If

            ' Year, subgroup code and subgroup label are captured before Type_Cast and
            ' Controla_Botoes and put back afterwards, but only when numeric. Example: subgroup 15
            ' comes back with its label, while an empty subgroup box leaves whatever Type_Cast
            ' left.
            Dim Nr_Ano As String = Me.txt_NrAno.Text
            Dim Cd_SubGrupo As String = Me.txt_SubGrupo.Text
            Dim Ds_SubGrupo As String = Me.lbl_SubGrupo.Text


            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            If IsNumeric(Nr_Ano) = True Then Me.txt_NrAno.Text = Nr_Ano


            If IsNumeric(Cd_SubGrupo) = True Then
                Me.txt_SubGrupo.Text = Cd_SubGrupo
                Me.lbl_SubGrupo.Text = Ds_SubGrupo

            End If


            ' The branch box is always reset to the logged-in branch, whatever was typed in
            ' ed_Filial before.
            Me.ed_Filial.Text = Codigo_Filial
            Me.lbl_Filial.Text = Ds_Filial


            Me.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    '=====================================Procedimentos======================================

    Private Sub Carrega_Grid_Itens()

        Try
            Dim Sql As String = ""
            ' Rows are always limited to the logged-in company and branch, and a numeric subgroup
            ' box narrows them further. Example: subgroup 12 appends AND (CD_SUBGRUPO = 12), while
            ' an empty box lists every subgroup of the branch.
            Dim Sql_Compl As String = "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"


            If IsNumeric(Me.txt_SubGrupo.Text) Then Sql_Compl = Sql_Compl & " AND (CD_SUBGRUPO = " & Me.txt_SubGrupo.Text & ")"

            ' The three literal columns give each row constant text for the arrow and Remover
            ' button columns. Ordering by CD_ID puts the highest id last, which is the row
            ' Gravar_Meta selects after an insert.
            Sql = "SELECT CD_ID, " & _
              "CD_SUBGRUPO, " & _
              "DS_SUBGRUPO, " & _
              "CD_GRUPO, " & _
              "DS_GRUPO, " & _
              "CD_USUARIO, " & _
              "CD_USUARIOAT, " & _
              "DT_CADASTRO, " & _
              "DT_ATUALIZACAO, " & _
              "NR_ANO, " & _
              "PR_DESCONTO, " & _
              "PR_COMISSAO, " & _
              "'<' AS BTN_ANTERIOR, " & _
              "'>' AS BTN_PROXIMO, " & _
              "'Remover' AS BTN_EXCLUIR_COMISSAO " & _
        "FROM TBL_EMPRESAS_FILIAIS_METAS_COMISSAO " & _
        "WHERE " & Sql_Compl & " " & _
        "ORDER BY CD_ID"

            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)


            ' The DataSet is cleared and the adapter recreated on every load. Unsaved grid edits
            ' are therefore discarded, and Gravar always works against the latest query.
            Ds_Pesquisa.Clear()
            'Atribui consulta ao Adapter
            Dt_Adapter = New OleDbDataAdapter(Sql, ConexaoBd.CnBanco.ConnectionString)
            'Preenche o Objeto DataSet com os dados resultantes da pesquisa realizada. 
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO")

            'Defini BindingSource com DataSource do Objeto DataSet.
            Bs_Pesquisa.DataSource = Ds_Pesquisa

            'Caso esse comando seja desabilitado a coluna do Grid que é do tipo 'CheckBox' 
            'mesmo só tendo duas opções True ou False, ao mudar de registro o mesmo 
            'apontará como False. Esse comando resolve o Bug.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_EMPRESAS_FILIAIS_METAS_COMISSAO").TableName

            ' The grid is bound through the BindingSource, the same object Gravar moves before it
            ' updates.
            Me.dgv_Detalhamento.DataSource = Bs_Pesquisa
            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Focus goes to the grid only when rows were found.
                Me.dgv_Detalhamento.Focus()
            End If

            Loading_Fim(False)

            ' The ReadOnly flag of the Remover column is set again from the delete right after
            ' every reload, replacing what Controla_Botoes set.
            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = True
            Else
                Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").ReadOnly = False
            End If

            Sql = String.Empty

            Me.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shown calls this before the first data bind, so the named columns must already exist in the
    ''' grid. A missing name throws, and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()

        Try


            Me.dgv_Detalhamento.Columns("NR_ANO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_SUBGRUPO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_GRUPO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("PR_COMISSAO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("BTN_EXCLUIR_COMISSAO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter


            ' With AutoGenerateColumns off, the later binding in Carrega_Grid_Itens does not add a
            ' column for every query field.
            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Each recordset is closed only if open (State 1), then released, and Libera_Form is called
    ''' last.
    ''' </summary>
    Private Sub frm_Filial_Metas_Comissao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed


        Try

            'fecha a tabela
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            ' Released after closing, so these fields are Nothing once the form has closed.
            TbMateriais_FornecedorItens = Nothing

            'fecha a tabela
            If TbMateriais_Fornecedor_Total.State = 1 Then TbMateriais_Fornecedor_Total.Close()
            TbMateriais_Fornecedor_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            'Chama rotina de desmarcação dos menus
            Call Libera_Form(Me)

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The toolbar buttons send these same shortcut keys, so each action has one entry point here.
    ''' The e.Shift = 0 test takes a shortcut only when Shift is not held. Gravar and Alterar return
    ''' at once when their buttons are disabled.
    ''' </summary>
    Private Sub frm_Filial_Metas_Comissao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            'Correção devido ao uso dos BindingSource e DataSet, pois uma se o usuário começar a
            'digitar o sistema criará um novo registro inclusive na tabela temporaria, então 
            'se o usuário passar a mão no teclado antes de qualquer botão acima serão inseridas 
            'linhas indevidas.


            If e.KeyCode = Cd_Novo And e.Shift = 0 Then '^N = Novo Registro

                ' Handled stays False, so the key still goes on to the focused control.
                e.Handled = False
                Call Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then '^A = Gravar Registro

                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then '^I = Impressão

                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then '^L = Lapis 

                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then '^C = Cancela Operação 

                e.Handled = False
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'Ctrl + F1

                e.Handled = False
                ' Shows table information for the targets table and its SEL_ view.
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_METAS_COMISSAO", "SEL_EMPRESAS_FILIAIS_METAS_COMISSAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then '^S = Sair

                e.Handled = False
                Me.Close()

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub frm_Filial_Metas_Comissao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key pressed on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Filial_Metas_Comissao_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome


                Case "CHAMOU_CADASTRO"

                    ' When another form opened this one with frm_Nome set to CHAMOU_CADASTRO and a
                    ' positive Codigo_Pesquisado, Shown returns before aligning headers, loading
                    ' the grid or maximizing. The link handlers at the end of this class set the
                    ' same globals when they open other registers.
                    If Codigo_Pesquisado > 0 Then Exit Sub

                Case Else


            End Select

            ' Headers are aligned before the first load, so AutoGenerateColumns is already off
            ' when Carrega_Grid_Itens binds the data.
            Call Alinha_Header()


            Call Carrega_Grid_Itens()

            Me.WindowState = Windows.Forms.FormWindowState.Maximized

            ' Focus goes to the year box only when it is enabled, which depends on the state
            ' Controla_Botoes left.
            If Me.txt_NrAno.Enabled = True Then Me.txt_NrAno.Focus()

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Filial_Metas_Comissao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Order matters here. Permissions are read first because Novo, through
            ' Controla_Botoes, reads TbPermissoes fields. Ds_Filial is looked up before Novo
            ' because Novo copies it into lbl_Filial.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)


            ' Both item recordsets get the shared connection and a client-side cursor.
            TbMateriais_FornecedorItens.ActiveConnection = ConexaoBd.CnBanco
            TbMateriais_FornecedorItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbMateriais_Fornecedor_Total.ActiveConnection = ConexaoBd.CnBanco
            TbMateriais_Fornecedor_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Me.ed_Filial.Text = Codigo_Filial

            ' Busca_Campo_Tabela reads DS_FILIAL for the logged-in company and branch; the result
            ' is kept in Ds_Filial for Novo.
            Ds_Filial = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")


            Call Novo(0)

            If Me.txt_NrAno.Enabled = True Then Me.txt_NrAno.Focus()

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Filial_Metas_Comissao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Only users with the alter right get the unsaved-data prompt. A disabled Edit button
            ' marks the new or edit state. Closing in that state asks Yes (save through Gravar),
            ' No (clear the flags, and Dispose when the MDI parent is closing) or Cancel (keep the
            ' form open). After Yes or No, the close is still cancelled if any field remains
            ' flagged by the ErrorProvider.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    ' vbDefaultButton3 makes Cancel the default answer, so pressing Enter keeps
                    ' the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case vbYes

                            Call Gravar(0)

                        Case vbNo

                            'Simplesmente limpa os erros apontados e não salva os dados.
                            frm_Principal.ErrorProvider.Clear()

                            '=== Metodo utilizado para ser chamado em MDI CHILD ===

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                'Libera a memória e fecha o formulário 
                                Me.Dispose()
                            End If

                        ' Cancel stops the close and skips the ErrorProvider check below.
                        Case vbCancel

                            e.Cancel = True
                            Exit Sub
                    End Select

                End If


                'Pesquisa se existe algum provider aberto
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The click becomes the New shortcut, so it goes through the form's KeyDown like a keystroke.
    ''' Busca_Descricao_Tecla supplies the key name that goes inside the SendKeys braces; the other
    ''' toolbar buttons follow the same pattern with their own key codes.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            ' Cd_InfoTab is mapped in KeyDown to Informacao_Tabelas.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When a percentage cell holds DBNull after validation, the value is set to 0, so PR_DESCONTO
    ''' and PR_COMISSAO never keep a null in the grid.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated

        'Evita Erro de compilação ao carregar os Decimais do Banco de Dados

        If (dgv_Detalhamento.Columns(e.ColumnIndex).Name = "PR_DESCONTO" OrElse dgv_Detalhamento.Columns(e.ColumnIndex).Name = "PR_COMISSAO") AndAlso IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) = True Then

            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0

        End If

    End Sub
    ''' <summary>
    ''' Handling DataError at all, even with an empty body, stops the DataGridView from showing its
    ''' default error dialog, so conversion errors raise no message.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError
        'Trata os Erros do Grid
    End Sub

    Private Sub dgv_Detalhamento_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        ' The grid reuses its editing controls, so removing the handler before adding it keeps
        ' Grid_Numeros_Decimal attached once instead of adding one more handler per edit.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub
    Private Sub dgv_Detalhamento_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick

        Try

            ' Removing only works while Edit is disabled, that is, after New or Edit, and only
            ' for a user with the delete right. Other clicks on Remover are ignored.
            If btn_Editar.Enabled = True Then

                Exit Sub

            End If

            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub

            ' Clicks on an empty grid are ignored; the status text below is set before the column
            ' test, so it also shows on clicks in other columns.
            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Only the Remover column deletes. The row is removed from the database at once,
            ' outside the DataSet, and the grid is reloaded, which also drops any other unsaved
            ' grid edits.
            If Me.dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_COMISSAO" Then

                ' The confirmation shows the row's PR_COMISSAO value; answering No stops before
                ' the delete.
                If MsgBox("Confirma Remover Comissão " & dgv_Detalhamento.CurrentRow.Cells("PR_COMISSAO").Value & " ?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Orçamento."
                Application.DoEvents()

                ' The row is identified by the CD_ID of the grid's CurrentRow.
                CnBanco.Execute("DELETE FROM DBO.TBL_EMPRESAS_FILIAIS_METAS_COMISSAO" & " WHERE CD_ID = " & dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)

                Call Carrega_Grid_Itens()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#Region "Histórico de Alterações"
    '===================== Histórico de Alterações =========================
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change log is keyed by year, so the log search opens only with a numeric year.
        If IsNumeric(txt_NrAno.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub
#End Region
    ''' <summary>
    ''' Inserts a target row for the year and the current subgroup and group without percentages. It
    ''' then saves pending grid edits, reloads, and places the cursor on the new row's discount cell
    ''' so the values can be typed.
    ''' </summary>
    Private Sub Gravar_Meta()

        Try

            ' Nothing is inserted without a numeric year or while any field is flagged by the
            ' ErrorProvider.
            If IsNumeric(txt_NrAno.Text) = False Then Exit Sub

            'Pesquisa se existe algum provider aberto
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Years before the year of Dt_Servidor_Login are refused; the same year or a later one
            ' is accepted.
            If CDbl(txt_NrAno.Text) < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()


            ' Every value is built into the SQL text. Codes that are not numeric after trimming
            ' become NULL, empty labels become NULL, and labels are quoted with their single
            ' quotes doubled. Example: a subgroup box holding ' 7 ' gives 7, and a label D'AGUA
            ' becomes 'D''AGUA'. PR_DESCONTO and PR_COMISSAO are left out and are typed afterwards
            ' in the grid.
            CnBanco.Execute("INSERT INTO DBO.TBL_EMPRESAS_FILIAIS_METAS_COMISSAO " & _
                            "(    CD_EMPRESA, " & _
                            "    CD_FILIAL, " & _
                            "    NR_ANO, " & _
                            "    CD_USUARIO, " & _
                            "    CD_USUARIOAT, " & _
                            "    CD_SUBGRUPO, " & _
                            "    DS_SUBGRUPO, " & _
                            "    CD_GRUPO, " & _
                            "    DS_GRUPO) " & _
                            "VALUES " & _
                            "(" & Codigo_Empresa & ", " & _
                            "" & Codigo_Filial & ", " & _
                            "" & txt_NrAno.Text & ", " & _
                            "" & Codigo_Usuario & ", " & _
                            "" & Codigo_Usuario & ", " & _
                            "" & IIf(IsNumeric(Trim(txt_SubGrupo.Text)), Trim(txt_SubGrupo.Text), "NULL") & ", " & _
                            "" & IIf(Trim(lbl_SubGrupo.Text) <> "", "'" & Replace(lbl_SubGrupo.Text, "'", "''") & "'", "NULL") & ", " & _
                            "" & IIf(IsNumeric(Trim(txt_Grupo.Text)), Trim(txt_Grupo.Text), "NULL") & ", " & _
                            "" & IIf(Trim(lbl_Grupo.Text) <> "", "'" & Replace(lbl_Grupo.Text, "'", "''") & "'", "NULL") & ")")

            ' Novo(0) puts the form in the new-record state and keeps the year and subgroup. That
            ' state enables Save when the user has the insert right, so the following Gravar(0)
            ' writes pending grid edits; without that right Gravar returns at once.
            Call Novo(0)
            Call Gravar(0)

            ' The grid is loaded again here because Gravar returns without reloading when Save is
            ' disabled.
            Call Carrega_Grid_Itens()

            ' Rows are ordered by CD_ID, so the last one has the highest id. Focusing its
            ' PR_DESCONTO cell lets the percentages be typed right after the insert.
            If dgv_Detalhamento.RowCount > 0 Then

                Me.dgv_Detalhamento.CurrentCell = Me.dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("PR_DESCONTO")

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Adds a row for the current year, subgroup and group.
    ''' </summary>
    Private Sub btn_Adicionar_Intervalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Adicionar_Intervalo.Click

        Call Gravar_Meta()

    End Sub

    Private Sub txt_NrAno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAno.GotFocus

        Call ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)

    End Sub

    Private Sub txt_NrAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAno.KeyPress

        ' The typed key is replaced by the character code NumerosD returns, which is computed from
        ' the key and the active control's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrAno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAno.LostFocus

        Call SemFocus(Me, txt_NrAno, 1)

    End Sub

    ''' <summary>
    ''' Moves the grid cursor across a row, from PR_DESCONTO to PR_COMISSAO, and sends keys to undo
    ''' the grid's own move down on Enter. Enter_Coluna is True after a cell edit ends and False for
    ''' Enter pressed without an edit. From PR_COMISSAO on the last row, focus returns to the year
    ''' box so another target can be added.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)


        ' The catch has no body, so errors during this cursor movement raise no message.
        Try

            If Enter_Coluna = True Then

                ' DoEvents lets the grid finish its pending move before the current cell is read.
                Application.DoEvents()

                If Me.dgv_Detalhamento.Columns(Me.dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> Me.dgv_Detalhamento.Columns("PR_COMISSAO").Name Then

                    ' Example: after editing PR_DESCONTO on row 2 of 5, Enter moves the grid to
                    ' row 3, so UP then RIGHT lands on the next column of row 2. On the last row
                    ' there is no move down, so only RIGHT is sent.
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.Rows.Count - 1 Then

                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")

                    Else

                        SendKeys.Send("{RIGHT}")

                    End If

                Else

                    ' From PR_COMISSAO on a row other than the last, the cursor jumps to
                    ' PR_DESCONTO of the row that is current now.
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.RowCount - 1 Then

                        Me.dgv_Detalhamento.CurrentCell = Me.dgv_Detalhamento.Rows(Me.dgv_Detalhamento.CurrentRow.Index).Cells("PR_DESCONTO")

                    Else

                        If txt_NrAno.Enabled Then txt_NrAno.Focus()

                    End If
                End If

            Else

                If Me.dgv_Detalhamento.Columns(Me.dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> Me.dgv_Detalhamento.Columns("PR_COMISSAO").Name Then

                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.RowCount - 1 Then

                        SendKeys.Send("{UP}")

                    End If

                Else
                    If Me.dgv_Detalhamento.CurrentRow.Index <> Me.dgv_Detalhamento.RowCount - 1 Then

                        ' Without an edit, the cursor is set to PR_DESCONTO of the current row and
                        ' LEFT is sent as well.
                        Me.dgv_Detalhamento.CurrentCell = Me.dgv_Detalhamento.Rows(Me.dgv_Detalhamento.CurrentRow.Index).Cells("PR_DESCONTO")
                        SendKeys.Send("{LEFT}")

                    Else

                        If txt_NrAno.Enabled Then txt_NrAno.Focus()

                    End If

                End If

            End If

        Catch EX_Error As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Runs after every cell edit, including edits of columns other than the percentages.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit

        Call Set_Coluna_Grid(True)

    End Sub

    Private Sub dgv_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgv_Detalhamento.KeyDown

        ' Only Enter triggers the move. The key is not marked as handled, so the grid still
        ' processes it itself.
        If e.KeyCode = Keys.Enter Then

            Call Set_Coluna_Grid(False)

        End If

    End Sub

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus

        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)

    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus

        Call SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        'Inteiro Positivo

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the subgroup search, the same as the button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_SubGrupo_Click(sender, e)

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        Try

            ' A numeric code is looked up in TBL_MATERIAIS_SUBGRUPO. If it is not found, the
            ' ErrorProvider flags the box and e.Cancel keeps focus there. If it is found, the
            ' label is filled, the flag is cleared and Gravar_Meta inserts a target row at once,
            ' so each successful subgroup validation adds a row.
            If IsNumeric(txt_SubGrupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Dim TbPesquisa As Recordset = New ADODB.Recordset           'Tabela que receberá os dados do Banco
                Dim Sql As String

                With TbPesquisa

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real number of rows, which
                    ' the not-found test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Cria Query de Pesquisa.                    

                    Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                    'Abre RecordSet.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True


                    Else

                        Me.lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value

                        'Apaga qualquer erro anterior caso exista 
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        Call Gravar_Meta()

                    End If

                    .Close()

                End With

                TbPesquisa = Nothing

            Else

                ' A blank or non-numeric code clears the label and any flag. An empty subgroup is
                ' therefore allowed, and Gravar_Meta stores NULL for it.
                lbl_SubGrupo.Text = ""

                'Se não econtrar o cód. digitado ou se estiver vazio, limpe qualquer erro anterior.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_SubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SubGrupo.Click

        Try

            frm_Nome = Me.Name

            ' Once the search returns, a numeric subgroup box leads to Gravar_Meta, the same
            ' insert as on validation.
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

            If IsNumeric(txt_SubGrupo.Text) = True Then

                Call Gravar_Meta()

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus

        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)

    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus

        Call SemFocus(Me, txt_Grupo, 1)

    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress

        'Inteiro Positivo

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Grupo_Click(sender, e)

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating

        Try

            ' Same lookup as the subgroup box, against TBL_MATERIAIS_GRUPO. A found group only
            ' fills lbl_Grupo, and no row is inserted until a subgroup is validated or picked.
            If IsNumeric(txt_Grupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim TbPesquisa As Recordset = New ADODB.Recordset           'Tabela que receberá os dados do Banco
                Dim Sql As String

                With TbPesquisa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Cria Query de Pesquisa.                    

                    Sql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text

                    'Abre RecordSet.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True


                    Else

                        Me.lbl_Grupo.Text = .Fields("DS_GRUPO").Value

                        'Apaga qualquer erro anterior caso exista 
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbPesquisa = Nothing

            Else

                lbl_Grupo.Text = ""

                'Se não econtrar o cód. digitado ou se estiver vazio, limpe qualquer erro anterior.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click

        Try

            frm_Nome = Me.Name

            ' Unlike btn_SubGrupo_Click, picking a group does not insert a row.
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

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

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating

        Try

            ' Returns at once, skipping the lookup, when the box text equals txt_DescCampo.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            ' The branch lookup is limited to the logged-in company, and a missing code flags the
            ' box and keeps focus. The chosen branch only changes the label, because queries and
            ' inserts use Codigo_Filial.
            If Microsoft.VisualBasic.IsNumeric(ed_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbPesquisa As Recordset = New ADODB.Recordset           'Tabela que receberá os dados do Banco
                Dim Sql As String

                With TbPesquisa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Cria Query de Pesquisa.                    

                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    'Abre RecordSet.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True


                    Else

                        Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        'Apaga qualquer erro anterior caso exista 
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbPesquisa = Nothing

            Else

                lbl_Filial.Text = ""

                'Se não econtrar o cód. digitado ou se estiver vazio, limpe qualquer erro anterior.
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch EX_Error As Exception

            Call Trata_Erros(EX_Error.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked

        ' Sets the shared CHAMOU_CADASTRO flag and, for a numeric code, Codigo_Pesquisado, then
        ' opens the branch register as an MDI child. This form's own Shown handler reads the same
        ' pair of globals.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(Me.ed_Filial.Text) = True Then

            Codigo_Pesquisado = Me.ed_Filial.Text

        End If
        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)

    End Sub

    Private Sub lkb_Grupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Grupo.LinkClicked

        ' Same pattern as the branch link, opening the group register with the group code.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(Me.txt_Grupo.Text) = True Then

            Codigo_Pesquisado = Me.txt_Grupo.Text

        End If
        Call CentraMDIFilho(frm_Principal, frm_Materiais_Grupo, 0)

    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked

        ' Same pattern again, opening the subgroup register with the subgroup code.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(Me.txt_SubGrupo.Text) = True Then

            Codigo_Pesquisado = Me.txt_SubGrupo.Text

        End If
        Call CentraMDIFilho(frm_Principal, frm_Materiais_SubGrupo, 0)

    End Sub

End Class
