' Maintains yearly per-state targets, each with twelve monthly values, for the current company and
' branch. Rows of TBL_METAS_ESTADOS are loaded through an OleDb adapter into a DataSet bound to
' the grid. Month values are edited in place there and written back in one batch by Gravar. New
' targets are inserted with an ADO command as soon as a valid year and state have been entered,
' and removals run an ADO delete from the grid's button column. One permission row, read on load,
' drives what Controla_Botoes enables, and toolbar buttons replay their shortcut keys so the
' form's KeyDown handler is the single dispatch point.
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridView
Imports ADODB
Imports System.Data.OleDb

Public Class frm_Metas_Estados
    ''' <summary>
    ''' Set to a client-side cursor on load and closed by Novo(2) and on form close. If it is open
    ''' when Gravar fails, its pending update is cancelled.
    ''' </summary>
    Private TbEstadosMetasItens As New ADODB.Recordset
    Private TbEstadosMetasTotal As New ADODB.Recordset
    ''' <summary>
    ''' Holds the user's permission row for this form. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags
    ''' are read by Controla_Botoes, Carrega_Grid_Itens, CellContentClick and FormClosing, so it
    ''' must be filled before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    'DECLARAÇÕES DO GRID INTERATIVO----------------------------------------------------------
    Private Linha_Atual As Integer                'GUARDA O ÍNDICE DA LINHA ATUAL
    ''' <summary>
    ''' The state name and UF are filled by txt_Estado_Validating from the lookup row and read by
    ''' Gravar_Meta as insert parameters, so a state must be validated before a target is inserted.
    ''' </summary>
    Dim Ds_Nome_Estado As String = ""
    Dim Ds_Uf As String = ""
    ''' <summary>
    ''' The branch description is looked up once in Load and written back to lbl_Filial by every
    ''' Novo reset.
    ''' </summary>
    Dim Ds_Filial As String = ""
    ''' <summary>
    ''' Ds_Pesquisa is the data chain behind the grid: Dt_Adapter fills it, Bs_Pesquisa binds it to
    ''' dgv_Detalhamento, and Gravar sends its changes back through the same adapter.
    ''' Carrega_Grid_Itens builds a new adapter on every reload.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' These are screen snapshots used by Controla_Botoes(4). Both start as one-element arrays,
    ''' which the Length &gt; 1 test treats as having no earlier snapshot to compare with.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Opens the SEL_FORMULARIOS row for this form name and the logged-in user into TbPermissoes.
    ''' When the include, delete and alter flags are all False, it appends " - SOMENTE LEITURA" to
    ''' the caption. No value is assigned to the function result.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Procuta Permissão para o Usuário.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT * FROM DBO.SEL_FORMULARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text += " - SOMENTE LEITURA"
                End If
            End With

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Every toolbar image is taken by position from the main form's shared img_Menus list, so
    ''' these indexes must match that list's order. Index 96 is the change-history icon.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the menu state. 1 is the new or cancelled state, 3 is editing, and 4 is
    ''' after a save, where a screen snapshot is also taken. A user without any of the three rights
    ''' is forced into the read-only layout whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When include, delete and alter are all False, fields go through Habilita_Campo mode
            ' 2 and New, Save and Edit are switched off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False

                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            Else
                Select Case Comando
                    Case 1
                        ' When including is allowed, fields are opened with Habilita_Campo mode 1
                        ' and Save is enabled. Otherwise they stay in mode 2 and Save is off.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False

                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        End If

                        ' A new or cancelled record resets both snapshots to one element each. The
                        ' next Controla_Botoes(4) will then only seed Vetor_Dados_Anterior and
                        ' write nothing.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Editing changes nothing unless X_ALTERAR is True. With that right, Save
                        ' and Cancel are enabled, Edit is disabled, and the remove column's
                        ' setting follows X_EXCLUIR.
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
                        'FOI UMA INCLUSÃO.......

                        'AÇÃO PARA OS controle e funções DO MENU.........

                        Call Habilita_Campo(2, Me)

                        ' After a save, fields are locked again. New and Edit come back only for
                        ' users holding the include and alter rights.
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

                        ' The current screen values are captured first. When an earlier snapshot
                        ' of more than one element exists, both are passed to
                        ' Grava_Vetor_Dados_Tela under table TBL_METAS_ESTADOS, keyed by the year
                        ' text, and the current snapshot then becomes the previous one.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_METAS_ESTADOS", txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Pending grid edits are saved first through Gravar(0), which acts only while Save is enabled.
    ''' Nothing is printed for an empty grid. The report filter is set to the current branch before
    ''' the layout is opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            Call Gravar(0)

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial

            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Editing starts only while the Edit button is enabled. This makes the shortcut key follow the
    ''' same rule as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)

                st_Status.Text = "Pronto."
            End If
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' CancelEdit drops the edit in progress on the current binding row. RejectChanges then
    ''' restores every row of the DataSet to the values last loaded or accepted. After that, the
    ''' menu returns to state 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            Call Type_Cast(Me)

            Bs_Pesquisa.CancelEdit()
            Ds_Pesquisa.RejectChanges()

            Call Controla_Botoes(1)
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gravar works only while Save is enabled, so calls from Relatorio, Gravar_Meta and
    ''' FormClosing do nothing outside edit mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = True Then
                ' The queued TAB moves focus off the current control so its Validating handler can
                ' set or clear its error before the ErrorProvider check below.
                SendKeys.Send("{TAB}")

                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Loading_Inicia(False)

                ' Moving the binding position ends the edit on the current row. Without this, that
                ' row's change would not yet be in the DataSet when it is sent.
                Bs_Pesquisa.MoveNext()

                ' The builder attaches to Dt_Adapter and supplies the insert, update and delete
                ' commands that Update needs, derived from the adapter's SELECT. Dt_Adapter must
                ' already exist, which Carrega_Grid_Itens ensures.
                Dim Cb As OleDbCommandBuilder = New OleDbCommandBuilder(Dt_Adapter)
                Dim Cd_Meta As Integer

                Dim Dr_Alterados As DataTable = Ds_Pesquisa.Tables("TBL_METAS_ESTADOS").GetChanges


                ' Changed rows are sent to the database and then marked unchanged. The grid is
                ' then reloaded so it shows what the database now holds, and the cursor goes back
                ' to the first row.
                Dt_Adapter.Update(Ds_Pesquisa, "TBL_METAS_ESTADOS")
                Ds_Pesquisa.AcceptChanges()

                Call Carrega_Grid_Itens()

                Bs_Pesquisa.MoveFirst()

                Loading_Fim(False)

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                st_Status.Text = "Pronto."
            End If

        Catch em As Exception
            ' State 1 is ADO's open state, so CancelUpdate is attempted only on an open recordset.
            If TbEstadosMetasItens.State = 1 Then TbEstadosMetasItens.CancelUpdate()
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Comando 2, the items recordset is closed first. The other calls use 0, which skips that
    ''' step.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then
                If TbEstadosMetasItens.State = 1 Then
                    TbEstadosMetasItens.Close()
                End If
            End If

            ' The year is saved before Type_Cast and Controla_Botoes(1) and written back
            ' afterwards only if it is numeric. This lets several states be entered in a row for
            ' the same year.
            Dim Nr_Ano As String = txt_NrAno.Text

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            If IsNumeric(Nr_Ano) Then
                txt_NrAno.Text = Nr_Ano
            End If

            ' The branch is always reset to the logged-in branch code and the name read in Load.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial

            st_Status.Text = "Pronto."
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every target of the current company and branch, ordered by CD_META, into
    ''' Ds_Pesquisa. Constant text columns give the grid's button columns their captions ('&lt;',
    ''' '&gt;', 'Remover').
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try


            Dim SQL As String = ""

            SQL = "SELECT CD_META, CD_ESTADO, DS_ESTADO, DS_UF, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, " &
                  "NR_ANO, VL_JANEIRO, VL_FEVEREIRO, VL_MARCO, VL_ABRIL, VL_MAIO, VL_JUNHO, VL_JULHO, VL_AGOSTO, VL_SETEMBRO, " &
                  "VL_OUTUBRO, VL_NOVEMBRO, VL_DEZEMBRO, '<' AS BTN_ANTERIOR, '>' AS BTN_PROXIMO, " &
                  "'Remover' AS BTN_EXCLUIR_META " &
                  "FROM TBL_METAS_ESTADOS " &
                  "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") " &
                  "ORDER BY CD_META"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            ' Clear removes only the rows. The same table is then refilled by a newly built
            ' adapter, which replaces the one Gravar will use for Update.
            Ds_Pesquisa.Clear()

            Dt_Adapter = New OleDbDataAdapter(SQL, CnBanco.ConnectionString)

            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_METAS_ESTADOS")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_METAS_ESTADOS").TableName

            dgv_Detalhamento.DataSource = Bs_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.Focus()
            End If

            Loading_Fim(False)

            ' Binding can reset column settings, so the remove column's ReadOnly flag is set again
            ' from X_EXCLUIR after each reload.
            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
            Else
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            End If

            SQL = String.Empty

            st_Status.Text = "Pronto."
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Columns are looked up by name, so the grid must already hold columns with these names when
    ''' this runs. Shown calls it before the first binding.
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

            ' With auto-generation off, binding uses only the grid's existing columns and does not
            ' add one for each field of the query.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "PROCEDIMENTOS DO FORMULÁRIO"
    ''' <summary>
    ''' Each ADO recordset is closed only while open (State 1) and then released, before the shared
    ''' Libera_Form cleanup.
    ''' </summary>
    Private Sub frm_Metas_Estados_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEstadosMetasItens.State = 1 Then
                TbEstadosMetasItens.Close()
            End If

            TbEstadosMetasItens = Nothing

            If TbEstadosMetasTotal.State = 1 Then
                TbEstadosMetasTotal.Close()
            End If

            TbEstadosMetasTotal = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar action arrives here as a key, because the button Click handlers send their
    ''' shortcut through SendKeys. Each branch fires only when Shift is not held and stops after one
    ''' action.
    ''' </summary>
    Private Sub frm_Metas_Estados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Botão Novo
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                Exit Sub
            End If
            'Botão Salvar
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            'Botão Imprimir
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Botão Imprimir
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            'Botão alterar
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Botão editar
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            'Botão cancelar
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'desfazer alterações
                e.Handled = False
                Call Cancelar()
                Exit Sub
            End If
            'Botão Informacao sobre as tabelas utilizadas
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "SEL_METAS_ESTADOS", "TBL_METAS_ESTADOS")

                Exit Sub
            End If
            'Botão sair
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Metas_Estados_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is above zero, the form leaves
    ''' without aligning headers or loading the grid. These are the values the link labels below set
    ''' before opening another register.
    ''' </summary>
    Private Sub frm_Metas_Estados_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Exit Sub
            End Select

            Call Alinha_Header()
            Call Carrega_Grid_Itens()

            ' The grid is loaded before the window is maximised, and focus goes to the year box
            ' only if Controla_Botoes left it enabled.
            Me.WindowState = FormWindowState.Maximized

            If txt_NrAno.Enabled = True Then
                txt_NrAno.Focus()
            End If

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The permission row must be loaded before Novo, because Novo calls
    ''' Controla_Botoes, which reads TbPermissoes. Ds_Filial must be read before Novo writes it to
    ''' lbl_Filial.
    ''' </summary>
    Private Sub frm_Metas_Estados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Verifica Permissão para o Usuário do Menu.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Carrega Dicas dos Botões.
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Imagens.
            Call Carrega_Imagens()

            'Carrega Configurações Default.
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            'Inicia Recordsets Necessários.
            With TbEstadosMetasItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEstadosMetasTotal
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Reads DS_FILIAL from TBL_EMPRESAS_FILIAIS for the logged-in branch and company.
            Ds_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Call Novo(0)

            If txt_NrAno.Enabled = True Then
                txt_NrAno.Focus()
            End If

        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the alter right are checked. A disabled Edit button means the form is in new
    ''' or edit mode, so the user is asked whether to save, and Cancel is the default button.
    ''' </summary>
    Private Sub frm_Metas_Estados_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True

                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, answering No disposes the form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' This runs after Yes or No and overrides those answers. Any ErrorProvider error
                ' still on the form keeps it open, even after a save attempt.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "PROCEDIMENTOS DA BARRA DE MENU"
    ''' <summary>
    ''' Each toolbar button only sends its configured shortcut key. The real work then runs in the
    ''' form's KeyDown handler, so the mouse and the keyboard follow one path.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "PROCEDIMENTOS DE GRID"


#End Region

    ''' <summary>
    ''' A month cell left empty is turned into 0 after validation. Saved rows then hold zero rather
    ''' than NULL for that month.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Handling this event, even with an empty body, stops the grid from showing its default dialog
    ''' when a typed value cannot be converted to the column's type.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError
    End Sub

    ''' <summary>
    ''' The grid reuses its editing control, so the handler is removed before it is added. This
    ''' keeps Grid_Numeros_Decimal attached once instead of once more per edit.
    ''' </summary>
    Private Sub dgv_Detalhamento_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub

    ''' <summary>
    ''' Fires for any cell, but only a click in BTN_EXCLUIR_META deletes anything. The target row is
    ''' taken from CurrentRow.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try


            ' Removal is only processed while editing or adding (Editar disabled), and only for a
            ' user with the delete right. Otherwise clicks on the button column do nothing.
            If btn_Editar.Enabled = True Then
                Exit Sub
            End If

            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            Dim Tabela_Filha As String

            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then
                If MsgBox("Confirma Remover Meta do Estado " & dgv_Detalhamento.CurrentRow.Cells("DS_ESTADO").Value & " - " & dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Meta do SubGrupo."
                Application.DoEvents()

                ' The row is identified by CD_META and CD_ESTADO, sent as integer parameters. The
                ' grid is then reloaded, which also discards any unsaved edits in other rows.
                Tabela_Filha = "DELETE FROM DBO.TBL_METAS_ESTADOS " & _
                               "WHERE CD_META = ? AND CD_ESTADO = ?"

                Dim Cmd_Excluir As New ADODB.Command
                With Cmd_Excluir
                    .ActiveConnection = CnBanco
                    .CommandType = CommandTypeEnum.adCmdText
                    .CommandText = Tabela_Filha
                    .Parameters.Append(.CreateParameter("CD_META", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(dgv_Detalhamento.CurrentRow.Cells("CD_META").Value)))
                    .Parameters.Append(.CreateParameter("CD_ESTADO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(dgv_Detalhamento.CurrentRow.Cells("CD_ESTADO").Value)))
                    .Execute()
                End With

                Call Carrega_Grid_Itens()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change-history search opens only when the year is numeric. frm_Nome is set to this
    ''' form's name just before the search form is opened.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_NrAno.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Inserts one target row for the typed year and the validated state. Month values are not
    ''' supplied. Non-numeric year or state, open field errors, a past year or an existing
    ''' year/state pair stop it with no insert.
    ''' </summary>
    Private Sub Gravar_Meta()
        Try

            If Not IsNumeric(txt_NrAno.Text) Then Exit Sub
            If Not IsNumeric(txt_Estado.Text) Then Exit Sub

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The year is compared with the server login year Y. Y-1 is rejected and Y passes.
            If CDbl(txt_NrAno.Text) < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", vbExclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Meta Existe."
            Application.DoEvents()

            ' Duplicates are checked on company, branch, state and year together, so the same
            ' state may have one target per year.
            If Busca_Count("TBL_METAS_ESTADOS", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_ESTADO = " & CLng(txt_Estado.Text) & ") AND (NR_ANO = " & CLng(txt_NrAno.Text) & ")") > 0 Then
                MsgBox("Já Existe uma Meta para o Ano/Estado Informado.", vbExclamation, My.Application.Info.Title)
                txt_Estado.Focus()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()

            ' Company, branch and user codes and both GETDATE() dates are written into the SQL
            ' text, while year, state code, state name and UF are sent as positional '?'
            ' parameters in that order.
            Dim Insert As String = "INSERT INTO DBO.TBL_METAS_ESTADOS (    CD_EMPRESA,             CD_FILIAL,                    NR_ANO,             CD_USUARIO, DT_CADASTRO,           CD_USUARIOAT, DT_ATUALIZACAO,                  CD_ESTADO,                DS_ESTADO,           DS_UF)" &
                                    "VALUES                    (" & Codigo_Empresa & ", " & Codigo_Filial & ", ?, " & Codigo_Usuario & ",   GETDATE(), " & Codigo_Usuario & ",      GETDATE(), ?, ?, ?)"

            Dim Cmd_Inserir As New ADODB.Command
            With Cmd_Inserir
                .ActiveConnection = CnBanco
                .CommandType = CommandTypeEnum.adCmdText
                .CommandText = Insert
                .Parameters.Append(.CreateParameter("NR_ANO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(txt_NrAno.Text)))
                .Parameters.Append(.CreateParameter("CD_ESTADO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(txt_Estado.Text)))
                ' ADO rejects a zero size for a variable-length parameter, so the size is the text
                ' length raised to at least 1. A nine-character name gives size 9.
                .Parameters.Append(.CreateParameter("DS_ESTADO", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Nome_Estado)), Ds_Nome_Estado))
                .Parameters.Append(.CreateParameter("DS_UF", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Ds_Uf)), Ds_Uf))
                .Execute()
            End With

            ' Pending grid edits are saved, the grid is reloaded to show the new row, and Novo
            ' resets the entry fields but keeps the year. The cursor then moves to the January
            ' cell of the grid's last row.
            Call Gravar(0)

            Call Carrega_Grid_Itens()

            Call Novo(0)

            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("VL_JANEIRO")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adicionar_Intervalo_Click(sender As Object, e As EventArgs) Handles btn_Adicionar_Intervalo.Click
        Call Gravar_Meta()
    End Sub

    Private Sub txt_NrAno_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAno.GotFocus
        Call ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)
    End Sub

    ''' <summary>
    ''' The character returned by NumerosD, which also receives the active control's current text,
    ''' replaces the typed key.
    ''' </summary>
    Private Sub txt_NrAno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAno.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAno_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAno.LostFocus
        Call SemFocus(Me, txt_NrAno, 1)
    End Sub

    ''' <summary>
    ''' Validation is skipped while the box holds txt_DescCampo. Otherwise an empty year sets the
    ''' required-field error and any other text clears it. Exceptions here are ignored.
    ''' </summary>
    Private Sub txt_NrAno_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrAno.Validating
        Try
            If txt_NrAno.Text = txt_DescCampo Then Exit Sub
            If String.IsNullOrEmpty(txt_NrAno.Text) = True Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrAno, "O Ano é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrAno, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Steers the cursor across a row's months instead of down the column. SendKeys are queued, so
    ''' UP and RIGHT run after the grid has handled the Enter that caused the call. On rows above
    ''' the last, UP undoes the grid's move to the next row, and RIGHT advances one month. On the
    ''' last row only RIGHT is sent. From December the cursor returns to that row's January, or, on
    ''' the last row, focus goes to the year box when it is enabled.
    ''' </summary>
    Private Sub Set_Coluna_Grid(Enter_Coluna As Boolean)
        Try
            If Enter_Coluna = True Then
                Application.DoEvents()

                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    If dgv_Detalhamento.CurrentRow.Index <> (dgv_Detalhamento.Rows.Count - 1) Then
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")
                    Else
                        SendKeys.Send("{RIGHT}")
                    End If
                Else
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                    Else
                        If txt_NrAno.Enabled = True Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            Else
                ' Enter without an edit is the False case. Only UP is sent, keeping the cursor on
                ' the same row, and December jumps to January as above.
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    If dgv_Detalhamento.CurrentRow.Index <> (dgv_Detalhamento.RowCount - 1) Then
                        SendKeys.Send("{UP}")
                    End If
                Else
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                        SendKeys.Send("{LEFT}")
                    Else
                        If txt_NrAno.Enabled = True Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The end of a cell edit steers with Enter_Coluna True, and a plain Enter keypress in the grid
    ''' uses False.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        Call Set_Coluna_Grid(True)
    End Sub

    Private Sub dgv_Detalhamento_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Set_Coluna_Grid(False)
        End If
    End Sub

    Private Sub txt_Estado_GotFocus(sender As Object, e As EventArgs) Handles txt_Estado.GotFocus
        Call ComFocus(Me, txt_Estado, "Código do Estado.", 1)
    End Sub

    Private Sub txt_Estado_LostFocus(sender As Object, e As EventArgs) Handles txt_Estado.LostFocus
        Call SemFocus(Me, txt_Estado, 1)
    End Sub

    ''' <summary>
    ''' The character returned by Numeros replaces the typed key.
    ''' </summary>
    Private Sub txt_Estado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Estado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key Cd_Campo_Pesq opens the same state search as the button.
    ''' </summary>
    Private Sub txt_Estado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Estado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Estado_Click(sender, e)
            End If
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code is looked up in SEL_ENDERECO_ESTADOS. An unknown code sets an error and
    ''' cancels the focus change. A known code fills Ds_Nome_Estado and Ds_Uf and shows "name \ UF",
    ''' then calls Gravar_Meta, so leaving the box with a valid state inserts the target at once.
    ''' Non-numeric text clears the label and the error.
    ''' </summary>
    Private Sub txt_Estado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Estado.Validating
        Try
            If IsNumeric(txt_Estado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando o Estado."
                Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_ESTADO, DS_ESTADO, DS_UF " &
                          "FROM DBO.SEL_ENDERECO_ESTADOS " &
                          "WHERE CD_ESTADO = " & CLng(txt_Estado.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)

                    SQL = String.Empty


                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        If Trim(txt_Estado.Text) = "" Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "O Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                        Else
                            Ds_Nome_Estado = .Fields("DS_ESTADO").Value
                            Ds_Uf = .Fields("DS_UF").Value
                            lbl_Estado.Text = .Fields("DS_ESTADO").Value & " \ " & .Fields("DS_UF").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", ErrorIconAlignment.MiddleLeft)
                            Call Gravar_Meta()
                        End If
                    End If

                    .Close()
                End With

                Tabela = Nothing

            Else
                lbl_Estado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name plus "_Estados" before the three-column search is opened
    ''' for "frm_Estados".
    ''' </summary>
    Private Sub btn_Estado_Click(sender As Object, e As EventArgs) Handles btn_Estado.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    ''' <summary>
    ''' The character returned by NumerosP replaces the typed key.
    ''' </summary>
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Skipped while the box holds txt_DescCampo. A numeric code must exist in TBL_EMPRESAS_FILIAIS
    ''' for the logged-in company, or the error is set and focus stays in the box. Non-numeric text
    ''' clears the label and the error.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tabela As New ADODB.Recordset
                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_FILIAL " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                          "WHERE CD_FILIAL = " & CLng(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Tabela = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch em As Exception
            Call Trata_Erros(em.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These set frm_Nome to "CHAMOU_CADASTRO" and Codigo_Pesquisado to the typed code when
    ''' numeric, then open the branch register as an MDI child. The next handler does the same for
    ''' the state register.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Filial.Text) = True Then Codigo_Pesquisado = ed_Filial.Text

        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Estado.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Estado.Text) = True Then Codigo_Pesquisado = txt_Estado.Text

        Call CentraMDIFilho(frm_Principal, frm_Estados, 0)
    End Sub
End Class
