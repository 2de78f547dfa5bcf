' Maintains yearly targets per material group, with one value per month, for the logged-in company
' and filial. The targets are listed in dgv_Detalhamento, which is bound through Bs_Pesquisa to a
' DataSet filled by Dt_Adapter, and Gravar sends month edits back with an OleDbCommandBuilder.
' Entering a year and a valid group runs Gravar_Meta, which checks for a duplicate, inserts the
' row through the ADODB connection and reloads the grid. Toolbar buttons queue shortcut keys, so
' every action runs through the form's KeyDown handler. TbPermissoes is opened first in Load and
' decides which actions Controla_Botoes enables.
Imports System.Data.OleDb

Public Class frm_Materiais_Grupo_Metas

    ''' <summary>
    ''' Load sets these two recordsets to the shared connection with a client cursor, and FormClosed
    ''' closes them when open. Novo(2) closes TbMateriais_FornecedorItens, and Gravar's error path
    ''' cancels any pending update on it.
    ''' </summary>
    Private TbMateriais_FornecedorItens As New ADODB.Recordset
    Private TbMateriais_Fornecedor_Total As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's permission row for this form and is opened in Load by
    ''' Get_Permissao_Usuario. Controla_Botoes, Carrega_Grid_Itens, CellContentClick and FormClosing
    ''' read its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields, so it must be open before any of them
    ''' runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Private Linha_Atual As Integer
    Private Ds_Filial As String = "" 'EXIBIDO NO CADASTRO MDI

    ''' <summary>
    ''' These three form the data chain behind the grid. Dt_Adapter fills the
    ''' TBL_MATERIAIS_GRUPO_METAS table of Ds_Pesquisa, and Bs_Pesquisa exposes that table to
    ''' dgv_Detalhamento. Gravar builds its update commands on whichever adapter Carrega_Grid_Itens
    ''' created last.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' These arrays hold screen snapshots for the change history. Controla_Botoes(1) shrinks both
    ''' to one element. Controla_Botoes(4) passes them on only when the previous snapshot has more
    ''' than one element, so the first save after a reset only records a baseline.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' Reads the permission row for this form and user from SEL_MATERIAIS_GRUPO_METAS into
    ''' TbPermissoes. It appends " - SOMENTE LEITURA" to the title when including, deleting and
    ''' altering are all denied; Load fills the same recordset through Get_Permissao_Usuario
    ''' instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim SqlPermissoes As String
                SqlPermissoes = "SELECT *" _
                              & " FROM DBO.SEL_MATERIAIS_GRUPO_METAS" _
                              & " WHERE (DS_NOMEFORM = '" & Me.Name & "')" _
                              & " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SqlPermissoes)
                SqlPermissoes = String.Empty

                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes each toolbar icon by its position in frm_Principal's shared image list, so reordering
    ''' that list changes these icons. An index past the end of the list raises an error, which the
    ''' Catch hands to Trata_Erros.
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
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the toolbar, the input fields and the grid's remove column between states: Comando
    ''' 1 is new or cancel, 3 is alter and 4 is after saving. Any other value only updates the
    ''' status text. A user with none of the include, delete or alter rights always gets the locked
    ''' layout, whatever the command.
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
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            Else
                Select Case Comando
                    Case 1  'Novo/Cancelar
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        End If

                        ' Starting a new record drops the earlier snapshots, so the history
                        ' comparison in case 4 begins again from a baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    Case 3  'Alterar
                        ' Without the alter right this case leaves every control as it was,
                        ' including the edit button.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                            Else
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4  'Salvar
                        ' After saving, the fields go back to the same Habilita_Campo mode 2 used
                        ' for read-only users, and New and Edit are offered again only to users
                        ' with the matching right.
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

                        'Guarda Última Alteração
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Example: after a reset both arrays have one element, so the first save
                        ' only keeps the new snapshot. A later save then has an older snapshot
                        ' with more than one element and passes both snapshots, keyed by the year
                        ' text, to Grava_Vetor_Dados_Tela.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_GRUPO_METAS", txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves pending grid edits first when saving is enabled, then prints only when the grid has
    ''' rows. The report is limited to the current filial through Ds_Formula_Relatorio; for example,
    ''' Codigo_Filial 3 yields {SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = 3.
    ''' </summary>
    Private Sub Relatorio()

        Try
            Gravar(0)

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()

        Try
            ' A disabled edit button means a record is already being added or edited, so the
            ' shortcut key is ignored and the permission check is not repeated.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen with Type_Cast and returns to the new-record state through
    ''' Controla_Botoes(1), which also drops the history snapshots.
    ''' </summary>
    Private Sub Cancelar()
        Try
            Type_Cast(Me)
            Controla_Botoes(1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every pending change in the grid's DataTable back to the database and then reloads
    ''' the grid. It does nothing while the save button is disabled. It stops with a message when
    ''' any field still shows an error in frm_Principal.ErrorProvider. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a Tab keystroke so that focus leaves the control being typed in.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            ' Changing the BindingSource position ends the edit on the current row, so a value
            ' still being typed is included in the update.
            Bs_Pesquisa.MoveNext()
            ' The command builder lets Dt_Adapter generate its INSERT, UPDATE and DELETE
            ' statements from its SELECT. This requires the SELECT to return a key column for the
            ' rows.
            Dim Build_Proximo As New OleDbCommandBuilder(Dt_Adapter)

            Ds_Pesquisa.Tables("TBL_MATERIAIS_GRUPO_METAS").GetChanges()
            ' Sends the changed rows to the database. AcceptChanges then marks the rows unchanged
            ' before the grid is refilled and the cursor goes back to the first row.
            Dt_Adapter.Update(Ds_Pesquisa, "TBL_MATERIAIS_GRUPO_METAS")
            Ds_Pesquisa.AcceptChanges()
            Carrega_Grid_Itens()
            Bs_Pesquisa.MoveFirst()

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            st_Status.Text = "Pronto."
        Catch ex As Exception
            If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbMateriais_FornecedorItens.CancelUpdate()
            End If
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form for a new target while keeping the chosen year and the logged-in filial.
    ''' Comando 2 also closes TbMateriais_FornecedorItens; Load, KeyDown and Gravar_Meta all pass 0.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then
                If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbMateriais_FornecedorItens.Close()
                End If
            End If

            ' The year is read before Type_Cast and written back afterwards only when it is
            ' numeric, so several groups can be added for one year without retyping it. A blank
            ' year stays as the reset leaves it.
            Dim HoldAno As String = txt_NrAno.Text

            Type_Cast(Me)
            Controla_Botoes(1)

            If IsNumeric(HoldAno) Then
                txt_NrAno.Text = HoldAno
            End If

            ' The filial is always the logged-in one, and its name is the one Load read once into
            ' Ds_Filial.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refills the grid with every target of the logged-in company and filial, ordered by CD_META.
    ''' For example, Codigo_Empresa 1 and Codigo_Filial 3 give WHERE (CD_EMPRESA = 1) AND (CD_FILIAL
    ''' = 3). The constant columns '&lt;', '&gt;' and 'Remover' supply the captions for the grid's
    ''' button columns.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Sql_Pesquisa As String = ""

            Sql_Pesquisa = "SELECT CD_META, CD_GRUPO, DS_GRUPO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, NR_ANO, VL_JANEIRO, VL_FEVEREIRO, VL_MARCO, VL_ABRIL," _
                          & " VL_MAIO, VL_JUNHO, VL_JULHO, VL_AGOSTO, VL_SETEMBRO, VL_OUTUBRO, VL_NOVEMBRO, VL_DEZEMBRO, '<' AS BTN_ANTERIOR, '>' AS BTN_PROXIMO, 'Remover' AS BTN_EXCLUIR_META" _
                          & " FROM TBL_MATERIAIS_GRUPO_METAS" _
                          & " WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")" _
                          & " ORDER BY CD_META"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)

            ' Clearing the DataSet first stops Fill from appending the rows again next to the old
            ' ones. A new adapter is built on each call from the ADODB connection's string, so
            ' Gravar always updates with the SELECT that was just used.
            Ds_Pesquisa.Clear()
            Dt_Adapter = New OleDbDataAdapter(Sql_Pesquisa, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_MATERIAIS_GRUPO_METAS")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_MATERIAIS_GRUPO_METAS").TableName

            dgv_Detalhamento.DataSource = Bs_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.Focus()
            End If

            Loading_Fim(False)

            ' The remove column's ReadOnly setting follows the delete right after every reload,
            ' overriding whatever Controla_Botoes set earlier.
            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
            Else
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            End If

            Sql_Pesquisa = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up each column by name, so the grid must already contain these columns before the
    ''' first bind; Shown calls this before Carrega_Grid_Itens. A missing name throws, and the Catch
    ''' then skips the remaining alignments and the AutoGenerateColumns line.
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

            ' With automatic generation off, later rebinds keep the existing columns instead of
            ' adding a column for each field of the query.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Formulário"

    ''' <summary>
    ''' Closes each recordset that is still open, drops its reference and then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Grupo_Metas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbMateriais_FornecedorItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbMateriais_FornecedorItens.Close()
            End If

            TbMateriais_FornecedorItens = Nothing

            If TbMateriais_Fornecedor_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbMateriais_Fornecedor_Total.Close()
            End If

            TbMateriais_Fornecedor_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every action runs from here. Shortcut keys arrive directly, and the toolbar buttons queue
    ''' the same keys. Each action fires only when Shift is not held, and e.Handled stays False so
    ''' the key is not consumed.
    ''' </summary>
    Private Sub frm_Materiais_Grupo_Metas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_GRUPO_METAS", "SEL_EMPRESAS_FILIAIS_METAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Grupo_Metas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Grupo_Metas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When the shared frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is above 0, the
            ' form returns without loading the grid or maximizing. Otherwise the header layout
            ' must come before the first load.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Exit Sub
                    End If
            End Select

            Alinha_Header()
            Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

            If txt_NrAno.Enabled = True Then
                txt_NrAno.Focus()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The permission row is opened first because Novo(0) runs Controla_Botoes,
    ''' which reads it. Ds_Filial must be read before Novo(0), because Novo copies it into
    ''' lbl_Filial. The grid itself is loaded later, in Shown.
    ''' </summary>
    Private Sub frm_Materiais_Grupo_Metas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            TbMateriais_FornecedorItens.ActiveConnection = ConexaoBd.CnBanco
            TbMateriais_FornecedorItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbMateriais_Fornecedor_Total.ActiveConnection = ConexaoBd.CnBanco
            TbMateriais_Fornecedor_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            'dados relativo a filial EXIBIDO NA TELA CADASTRO MDI
            Ds_Filial = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Novo(0)

            If txt_NrAno.Enabled = True Then
                txt_NrAno.Focus()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Grupo_Metas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with the alter right are asked anything here. A disabled edit button
            ' means a record is being added or edited, so the user may save it, discard it or stay
            ' on the form.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) _
                                       & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' Answering No while the MDI parent is closing disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' After Yes or No, or when nothing was pending, the close is still refused while
                ' the error provider reports a field in error. After No the provider has just been
                ' cleared.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Barra Ferramentas"
    ''' <summary>
    ''' Each toolbar button queues its shortcut key as the key name from Busca_Descricao_Tecla in
    ''' braces, which is the SendKeys form for a named key, so a click follows the same path through
    ''' KeyDown as pressing the key.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grid"

    Private Sub dgv_Detalhamento_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        ' A cell left empty holds DBNull after validation and is set to 0, so month values are
        ' saved as zero rather than as null.
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Because this handler exists, DataGridView does not show its default error dialog when a cell
    ''' value cannot be converted or committed.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError

    End Sub

    Private Sub dgv_Detalhamento_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        ' The grid reuses its editing control across cells, so the handler is removed before it is
        ' added again. This keeps Grid_Numeros_Decimal attached only once.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub

    Private Sub dgv_Detalhamento_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try

            ' Rows can be removed only while adding or editing, that is, while the edit button is
            ' disabled, and only by a user with the delete right.
            If btn_Editar.Enabled = True Then
                Exit Sub
            End If

            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                Exit Sub
            End If

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Clicks on any other column only change the status text.
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then
                If MsgBox("Confirma Remover Meta do Grupo " & dgv_Detalhamento.CurrentRow.Cells("DS_GRUPO").Value & " - " & dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Meta do Grupo."
                Application.DoEvents()
                ' Deletes the target straight from the database using the current row's CD_META
                ' and CD_GRUPO. It then reloads the grid so that the DataSet no longer holds the
                ' row; the reload also discards unsaved edits in other rows.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_GRUPO_METAS WHERE CD_META = " & dgv_Detalhamento.CurrentRow.Cells("CD_META").Value & " AND CD_GRUPO = " & dgv_Detalhamento.CurrentRow.Cells("CD_GRUPO").Value)

                Carrega_Grid_Itens()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Requires a numeric year, the same text Controla_Botoes(4) passes as the history key.
    ''' frm_Nome tells the log search which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_NrAno.Text) = False Then
            Exit Sub
        End If

        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    ''' <summary>
    ''' Creates a target for the typed year and group. It is reached from btn_Adicionar_Intervalo,
    ''' from txt_Grupo_Validating once the group is found, and from btn_Grupo_Click after a search.
    ''' The duplicate count below is therefore what stops the same year and group from being
    ''' inserted twice.
    ''' </summary>
    Private Sub Gravar_Meta()
        Try


            If IsNumeric(txt_NrAno.Text) = False Then
                Exit Sub
            End If

            If IsNumeric(txt_Grupo.Text) = False Then
                Exit Sub
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The year text is compared as a number with the year of the server login date. For
            ' example, 2023 is refused against a login in 2024, while 2024 and later years pass.
            If txt_NrAno.Text < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            'SINALIZA PROCESSO
            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Meta Existe."
            Application.DoEvents()

            'VERIFICA SE JÁ EXISTE META PARA O ANO/GRUPO SOLICITADO
            If Busca_Count("TBL_MATERIAIS_GRUPO_METAS", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_GRUPO = " & txt_Grupo.Text & ") AND (NR_ANO = " & txt_NrAno.Text & ")") > 0 Then
                MsgBox("Já Existe uma Meta para o Ano/Grupo Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_Grupo.Focus()
                Exit Sub
            End If

            'SINALIZA PROCESSO
            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()

            ' Inserts only the keys, the user codes and the group description, with apostrophes in
            ' the description doubled for the SQL literal. The month values are typed into the
            ' grid afterwards.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_GRUPO_METAS (    CD_EMPRESA,             CD_FILIAL,             NR_ANO,                    CD_USUARIO,             CD_USUARIOAT,           CD_GRUPO,                   DS_GRUPO)" _
                                      & "VALUES                                       (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & txt_NrAno.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & txt_Grupo.Text & ", '" & lbl_Grupo.Text.Replace("'", "''") & "')")

            ' Novo resets the form while keeping the year. Gravar then sends any pending grid
            ' edits, since Novo has just enabled saving for users with the include right. The
            ' reload brings in the new row.
            Novo(0)
            Gravar(0)
            Carrega_Grid_Itens()

            If dgv_Detalhamento.RowCount > 0 Then
                ' Places the cursor on the January cell of the last row. Under ORDER BY CD_META,
                ' that row is the new target when its CD_META is the highest.
                dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("VL_JANEIRO")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adicionar_Intervalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adicionar_Intervalo.Click
        Gravar_Meta()
    End Sub

    Private Sub txt_NrAno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAno.GotFocus
        ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)
    End Sub

    Private Sub txt_NrAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAno.KeyPress
        ' Each typed character goes through NumerosD together with the active control's current
        ' text, and the returned code replaces the character.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAno.LostFocus
        SemFocus(Me, txt_NrAno, 1)
    End Sub

    ''' <summary>
    ''' Moves the grid cursor after Enter so that month values can be typed from left to right along
    ''' a row. Keys queued with SendKeys are handled after the grid has processed Enter, which steps
    ''' down a row. {UP} undoes that step and {RIGHT} moves on one month. For example, editing
    ''' VL_MARCO on row 2 of 5 ends on VL_ABRIL of row 2.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)
        Try

            If Enter_Coluna = True Then
                ' Lets pending messages run so the grid finishes ending the edit before the
                ' current cell is read.
                System.Windows.Forms.Application.DoEvents()

                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then

                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.Rows.Count - 1 Then
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")
                    Else
                        ' On the last row Enter does not step down, so only {RIGHT} is queued.
                        SendKeys.Send("{RIGHT}")
                    End If
                Else

                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        ' After December, a row other than the last restarts at its January cell.
                        ' On the last row, focus goes back to the year box when it is enabled, so
                        ' the next target can be entered.
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                    Else

                        If txt_NrAno.Enabled = True Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            Else
                ' Enter on a cell without an edit in progress only undoes the row step outside
                ' December. At December on a row other than the last, the January cell is made
                ' current and {LEFT} is queued.
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then

                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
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
        Catch ex As Exception

        End Try
    End Sub

    'END GRID
    Private Sub dgv_Detalhamento_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        Set_Coluna_Grid(True)
    End Sub

    Private Sub dgv_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' While a cell is being edited, keys go to the editing control, so this handler only
            ' sees Enter pressed on a cell without an edit.
            Set_Coluna_Grid(False)
        End If
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Each typed character is replaced by the code that Numeros returns for it.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The search key opens the same group search as the button beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the group box with a known code fills the description and immediately creates the
    ''' target through Gravar_Meta. An unknown code sets an error and keeps focus in the box. A
    ''' blank or non-numeric code only clears the description and the error.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If IsNumeric(txt_Grupo.Text) = False Then
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
            Application.DoEvents()

            Dim TbMateriais_Grupo As New ADODB.Recordset
            Dim Sql_Pesquisa As String

            With TbMateriais_Grupo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql_Pesquisa = "SELECT CD_GRUPO, DS_GRUPO" _
                             & " FROM DBO.TBL_MATERIAIS_GRUPO" _
                             & " WHERE CD_GRUPO = " & txt_Grupo.Text

                ' Looks up the typed code in TBL_MATERIAIS_GRUPO; for example, 12 gives WHERE
                ' CD_GRUPO = 12.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbMateriais_Grupo, Sql_Pesquisa)
                Sql_Pesquisa = String.Empty

                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    Gravar_Meta()
                End If

                .Close()

                TbMateriais_Grupo = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome tells the search form which form called it. After Centra_Pesquisa returns,
            ' a numeric code in txt_Grupo starts Gravar_Meta.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

            If IsNumeric(txt_Grupo.Text) = True Then
                Gravar_Meta()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each typed character is replaced by the code that NumerosP returns for it.
        e.KeyChar = ChrW(NumerosP(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' Nothing is checked while the box shows txt_DescCampo. An unknown filial of this
            ' company keeps focus in the box with an error, and a non-numeric value only clears
            ' the name.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tb_Pesquisa As New ADODB.Recordset
                Dim Sql_Pesquisa As String

                With Tb_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql_Pesquisa = "SELECT DS_FILIAL" _
                                 & " FROM DBO.TBL_EMPRESAS_FILIAIS" _
                                 & " WHERE CD_FILIAL = " & ed_Filial.Text _
                                 & " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Sql_Pesquisa)
                    Sql_Pesquisa = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    Tb_Pesquisa = Nothing
                End With

            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Filial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        ' The shared frm_Nome and Codigo_Pesquisado tell the opened cadastro form which code to
        ' show. The same pair makes this form's Shown skip its load when the form is opened that
        ' way. When the box is not numeric, Codigo_Pesquisado keeps its previous value.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(ed_Filial.Text) Then
            Codigo_Pesquisado = ed_Filial.Text
        End If

        CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Grupo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Grupo.LinkClicked
        ' Same hand-off as the filial link, here passing the group code to frm_Materiais_Grupo.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Grupo.Text) Then
            Codigo_Pesquisado = txt_Grupo.Text
        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_Grupo, 0)
    End Sub
End Class
