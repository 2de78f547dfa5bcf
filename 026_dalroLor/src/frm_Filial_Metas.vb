' Maintains one company branch's yearly targets in TBL_EMPRESAS_FILIAIS_METAS, one row per year
' with twelve monthly values, edited in a grid. Load reads the user's rights into TbPermissoes,
' fetches the branch name and calls Novo. Shown then aligns the grid headers and loads the rows.
' Carrega_Grid_Itens fills Ds_Pesquisa through a fresh Dt_Adapter and binds it via Bs_Pesquisa. A
' year row is inserted directly by Gravar_Meta, monthly edits are written back by Gravar through
' the same adapter, and rows are removed by the grid button or by Excluir. Toolbar buttons send
' the configured shortcut keys, so mouse and keyboard actions both run through the KeyDown
' dispatcher, and TbPermissoes must be open before any of those actions read it.
Imports System.Data.OleDb
Imports ADODB

Public Class frm_Filial_Metas
    ''' <summary>
    ''' Given the shared connection and a client-side cursor in Load; Novo(2), the Gravar error path
    ''' and FormClosed act on it only while it is open (State = 1).
    ''' </summary>
    Private TbMateriais_FornecedorItens As Recordset = New Recordset
    ''' <summary>
    ''' Only configured in Load and closed in FormClosed within this form.
    ''' </summary>
    Private TbMateriais_Fornecedor_Total As Recordset = New Recordset
    ''' <summary>
    ''' Holds the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form and user. Controla_Botoes,
    ''' Carrega_Grid_Itens, the grid button handler and FormClosing all read its current row, so it
    ''' has to be opened first, in Load.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Branch description looked up once in Load; Novo writes it back into lbl_Filial after
    ''' Type_Cast has run.
    ''' </summary>
    Private Ds_Filial As String = ""
    ''' <summary>
    ''' Holds the single table TBL_EMPRESAS_FILIAIS_METAS that the grid edits. Gravar sends its
    ''' pending row changes back through Dt_Adapter.
    ''' </summary>
    Private Ds_Pesquisa As DataSet = New DataSet
    Private Bs_Pesquisa As BindingSource = New BindingSource
    ''' <summary>
    ''' Replaced on every grid load. Gravar builds its update commands from whichever adapter is
    ''' current, so a grid reload must always come before a save.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Screen snapshots used by Controla_Botoes(4) for change history. Both are reset to one
    ''' element when a new record starts, so the first save after that writes no history.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens this form's row of the permissions view for Codigo_Usuario into TbPermissoes and marks
    ''' the caption read-only when none of the three rights is granted. The function never assigns a
    ''' return value, so it yields the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Comando_Sql As String

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Comando_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            End With

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Comando_Sql)
            Comando_Sql = String.Empty

            ' VB's And does not short-circuit, so all three fields are read. The suffix is added
            ' only when every one of them is False.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons by fixed position from the main form's shared image list. Index 3 is
    ''' not used. Because one Try covers every assignment, an index out of range stops all the
    ''' assignments after it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Comissoes.Image = My.Forms.frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the mode: 1 starts a new record, 3 starts editing, and 4 ends an operation
    ''' and records history. Any other value changes no buttons and only updates the status text. A
    ''' user with none of the three rights gets the read-only layout whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' Applies when all rights are False. Fields go into mode 2 and every data-changing
            ' button is disabled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'NOVO
                        ' New-record mode. Fields are opened with Habilita_Campo(1) and Save is
                        ' enabled only when the user may insert; otherwise the fields stay in mode
                        ' 2.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clears the snapshots so that a later Controla_Botoes(4) sees a
                        ' one-element Vetor_Dados_Anterior and skips the history write.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        My.Forms.frm_Principal.ErrorProvider.Clear()
                    Case 3 'EDITAR
                        ' Edit mode changes nothing unless the user has X_ALTERAR. Delete is then
                        ' enabled only with X_EXCLUIR as well.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'GRAVAR E OUTROS
                        ' Back to browsing. New and Edit follow the insert and alter rights, and
                        ' Save, Delete and Cancel are all disabled.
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

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        ' Takes the current screen values. A history write happens only when an
                        ' earlier pass stored a snapshot of more than one element. For example,
                        ' right after Case 1 the previous array has length 1, so nothing is
                        ' written; on the next Case 4 both arrays are full and
                        ' Grava_Vetor_Dados_Tela records the differences under the year in
                        ' txt_NrAno.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_METAS", txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Both variables now point to the same array. The next pass compares
                        ' against it after replacing Vetor_Dados_Atual with a new snapshot.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves any pending grid edits first. Gravar returns at once when Save is disabled. Nothing is
    ''' printed when the grid has no rows.
    ''' </summary>
    Private Sub Relatorio()
        Try
            Call Gravar(0)

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            ' The report filter restricts the data to the branch in the global Codigo_Filial, not
            ' to the code typed in ed_Filial.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only while Edit is enabled, so the shortcut key does nothing during an edit or for a
    ''' read-only user.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)
                st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same pair as Novo, but does not preserve the year or restore the branch fields.
    ''' </summary>
    Private Sub Cancelar()
        Try
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Guarded by the Delete button's state, which Controla_Botoes sets from the user's rights and
    ''' the current mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' With a numeric year, every row of that year for the current company and global
            ' branch is deleted after confirmation. With no valid year, the user is only asked to
            ' abandon the entry. Both paths then reload the grid and start a new record.
            If IsNumeric(txt_NrAno.Text) = True Then
                ' 32 + 4 + 256 combines the question icon, Yes/No buttons and the second button
                ' (No) as default, so pressing Enter does not confirm.
                If MsgBox("Confirma Exclusão do Ano " & txt_NrAno.Text & "?", 32 + 4 + 256, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(0)
                Call Deleta_Dados("TBL_EMPRESAS_FILIAIS_METAS", "(NR_ANO = " & CLng(txt_NrAno.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")")
            Else
                If MsgBox("Cancelar Cadastro?", 32 + 4 + 256, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Carrega_Grid_Itens()
            Call Novo(2)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the grid's pending changes for the whole table. Validation marks on the form block
    ''' the save.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The queued Tab, which the DoEvents below lets run, moves focus off the control being
            ' edited so that its value is validated before the error check.
            SendKeys.Send("{TAB}")
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
                MsgBox(("Existem Campos que ainda não Foram Válidados. Favor Corrigir!"), vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(0)

            ' Changing the binding position ends the current row's pending edit, so the DataTable
            ' holds the edited values before Update reads them.
            Bs_Pesquisa.MoveNext()

            Dim cb As OleDbCommandBuilder
            ' The builder derives INSERT, UPDATE and DELETE commands from the adapter's SELECT.
            ' Update then sends only rows marked Added, Modified or Deleted.
            cb = New OleDbCommandBuilder(Dt_Adapter)
            Ds_Pesquisa.Tables("TBL_EMPRESAS_FILIAIS_METAS").GetChanges()
            Dt_Adapter.Update(Ds_Pesquisa, "TBL_EMPRESAS_FILIAIS_METAS")
            ' Marks all rows unchanged after a successful Update. The reload below then replaces
            ' them with what the database now holds.
            Ds_Pesquisa.AcceptChanges()

            Call Carrega_Grid_Itens()

            Bs_Pesquisa.MoveFirst()
            Call Loading_Fim(0)
            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' The error path cancels pending changes on the item recordset if it is open, then
            ' reports the error. Rows already sent by Update stay saved.
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new entry. Comando 2 also closes the item recordset if it is open.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 2 Then 'Fechou o DataSet
                If TbMateriais_FornecedorItens.State = 1 Then
                    TbMateriais_FornecedorItens.Close()
                End If
            End If

            ' The year is captured before Type_Cast so that a numeric year survives the reset. For
            ' example, a text of 2030 is written back, while a non-numeric text is dropped.
            Dim Ano As String = txt_NrAno.Text

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            If IsNumeric(Ano) Then
                txt_NrAno.Text = Ano
            End If

            ' The branch fields always return to the global Codigo_Filial and the description
            ' loaded in Load, whatever was typed before.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial


            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Comando_Sql As String = ""
            ' Loads every year row of the current company and branch in CD_META order. The three
            ' constant columns supply the captions for the grid's navigation and Remover button
            ' columns. CD_META is included so the command builder in Gravar has a key for updates
            ' and deletes.
            Comando_Sql = "SELECT CD_META, CD_EMPRESA, CD_FILIAL, CD_SUBGRUPO, DS_SUBGRUPO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, NR_ANO, VL_JANEIRO, VL_FEVEREIRO, VL_MARCO, VL_ABRIL, VL_MAIO, VL_JUNHO, VL_JULHO, VL_AGOSTO, VL_SETEMBRO, VL_OUTUBRO, VL_NOVEMBRO, VL_DEZEMBRO, '<' AS BTN_ANTERIOR, '>' AS BTN_PROXIMO, 'Remover' AS BTN_EXCLUIR_META FROM TBL_EMPRESAS_FILIAIS_METAS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ") ORDER BY CD_META"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(0)

            ' Empties the existing table, keeping its schema, so the Fill below does not add the
            ' rows a second time.
            Ds_Pesquisa.Clear()

            ' A new adapter is built from the ADO connection's connection string. Fill opens and
            ' closes its own OleDb connection.
            Dt_Adapter = New OleDbDataAdapter(Comando_Sql, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_EMPRESAS_FILIAIS_METAS")
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_EMPRESAS_FILIAIS_METAS").TableName

            dgv_Detalhamento.DataSource = Bs_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.Focus()
            End If

            Call Loading_Fim(0)

            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
            Else
                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
            End If


            Comando_Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centers the year and Remover headers and right-aligns the twelve month headers. Shown calls
    ''' this before the first grid load, so the named columns must already exist on the grid.
    ''' Turning off AutoGenerateColumns keeps binding from adding columns for every field of the
    ''' SELECT.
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

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "EVENTOS DO FORMULÁRIO"
    ''' <summary>
    ''' Each recordset is closed only when open (State = 1) and then released before Libera_Form
    ''' runs.
    ''' </summary>
    Private Sub frm_Filial_Metas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMateriais_FornecedorItens.State = 1 Then
                TbMateriais_FornecedorItens.Close()
            End If

            TbMateriais_FornecedorItens = Nothing

            If TbMateriais_Fornecedor_Total.State = 1 Then
                TbMateriais_Fornecedor_Total.Close()
            End If

            TbMateriais_Fornecedor_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches the configurable shortcut codes Cd_* to the form's actions and ignores them while
    ''' Shift is held. The toolbar buttons send these same keys, so both routes share this one path.
    ''' Keys that match no code fall through untouched.
    ''' </summary>
    Private Sub frm_Filial_Metas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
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
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_METAS", "SEL_EMPRESAS_FILIAIS_METAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Filial_Metas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another form has set frm_Nome to CHAMOU_CADASTRO with a positive Codigo_Pesquisado, the
    ''' headers, grid load and maximize are all skipped.
    ''' </summary>
    Private Sub frm_Filial_Metas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Exit Sub
                    End If
                Case Else
            End Select

            Call Alinha_Header()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

            If txt_NrAno.Enabled Then
                txt_NrAno.Focus()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. Permissions come first because Novo, through Controla_Botoes, reads
    ''' TbPermissoes. Ds_Filial must be loaded before Novo copies it into lbl_Filial.
    ''' </summary>
    Private Sub frm_Filial_Metas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Permissão de Acesso
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Dicas na Barra de Menus
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Atribui as imagens dos botões e Menus
            Call Carrega_Imagens()

            'Restaurar as configurações do Form
            Call Carrega_Configuracoes_Formulario(Me)

            'Adiciona manipulador de eventos GotFocus para cada TxtBox
            Call Cria_TxtFoco(Me)

            ' Both item recordsets share the global connection with client-side cursors.
            TbMateriais_FornecedorItens.ActiveConnection = CnBanco
            TbMateriais_FornecedorItens.CursorLocation = CursorLocationEnum.adUseClient
            TbMateriais_Fornecedor_Total.ActiveConnection = CnBanco
            TbMateriais_Fornecedor_Total.CursorLocation = CursorLocationEnum.adUseClient

            'Carregando Filial
            ed_Filial.Text = Codigo_Filial
            ' Looks up DS_FILIAL for the global company and branch codes.
            Ds_Filial = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Call Novo(0)


            If txt_NrAno.Enabled Then
                txt_NrAno.Focus()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checked only for users with X_ALTERAR. A disabled Edit button, which is how Controla_Botoes
    ''' leaves it in new and edit modes, is treated as unsaved work.
    ''' </summary>
    Private Sub frm_Filial_Metas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    ' 3 + 32 + 512 gives Yes/No/Cancel buttons, a question icon and the third
                    ' button (Cancel) as default. Cancel aborts the close, Yes runs Gravar, and No
                    ' clears the error marks and disposes the form when the MDI parent is closing.
                    Select Case MsgBox((Me.Text & " não salvo." & Chr(13) & "Salvar Registro?"), 3 + 32 + 512, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            My.Forms.frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select

                End If

                ' Even after Yes or No, the close is still blocked while any validation error
                ' remains marked on the form.
                e.Cancel = Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "EVENTOS DOS BOTÕES DE AÇÃO"
    ''' <summary>
    ''' Every toolbar button sends the key name of its shortcut code, so the form's KeyDown handler
    ''' performs the action and applies its checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "EVENTOS DO GRID DE DETALHAMENTO"
    ''' <summary>
    ''' A month cell left empty becomes 0 once it is validated. This also fills the NULLs that
    ''' Gravar_Meta's insert leaves in the month columns.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
        End If
    End Sub
    Private Sub dgv_Detalhamento_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgv_Detalhamento.CellValidating
    End Sub
    ''' <summary>
    ''' Handling this event, even with an empty body, stops the grid from showing its default error
    ''' dialog for values that fail conversion.
    ''' </summary>
    Private Sub dgv_Detalhamento_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError
    End Sub
    ''' <summary>
    ''' Editing controls are reused between cells. Removing the handler before adding it keeps
    ''' exactly one numeric key filter attached.
    ''' </summary>
    Private Sub dgv_Detalhamento_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Detalhamento.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
    End Sub
    Private Sub dgv_Detalhamento_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            ' Row removal is only acted on while editing, that is, while the Edit button is
            ' disabled, and only for a user with the delete right.
            If btn_Editar.Enabled = True Then
                Exit Sub
            End If

            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                Exit Sub
            End If

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Only the Remover column deletes. The delete uses CD_META of the current row, and the
            ' grid is then reloaded from the database.
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then
                If MsgBox(("Confirma Remover Meta " & dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Orçamento."
                Application.DoEvents()
                CnBanco.Execute("DELETE FROM DBO.TBL_EMPRESAS_FILIAIS_METAS WHERE CD_META = " & dgv_Detalhamento.CurrentRow.Cells("CD_META").Value)

                Call Carrega_Grid_Itens()
            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "MENUS PRINCIPAIS"
    ''' <summary>
    ''' Opens the change-log search only when the year box holds a number, and sets frm_Nome to this
    ''' form's name first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_NrAno.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region
#Region "EVENTOS DO CONTROLE TXT_NRANO"
    ''' <summary>
    ''' Creates a new year row for the branch in ed_Filial. The year and branch must be numeric, no
    ''' validation marks may remain, the year may not be earlier than the login date's year, and no
    ''' row may exist for that company, branch and year.
    ''' </summary>
    Private Sub Gravar_Meta()
        Try
            If IsNumeric(txt_NrAno.Text) = False Then
                Exit Sub
            End If

            If IsNumeric(ed_Filial.Text) = False Then
                Exit Sub
            End If

            Dim Nr_Ano As Long = CLng(txt_NrAno.Text)
            Dim Cd_Filial As Long = CLng(ed_Filial.Text)

            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
                MsgBox(("Existem Campos que ainda não Foram Válidados. Favor Corrigir!"), vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The text is compared numerically with the server login year. For example, if that
            ' year is Y, then Y − 1 is refused and Y passes to the duplicate check.
            If txt_NrAno.Text < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando se já Meta Existe."
            Application.DoEvents()

            If Busca_Count("TBL_EMPRESAS_FILIAIS_METAS", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Cd_Filial & ") AND (NR_ANO = " & Nr_Ano & ")") > 0 Then
                MsgBox(("Já Existe uma o Ano Informado."), vbExclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()

            ' Only the keys and the user columns are supplied. The month values take whatever the
            ' table gives them, and CellValidated turns NULLs into 0 once a cell is validated.
            CnBanco.Execute("INSERT INTO DBO.TBL_EMPRESAS_FILIAIS_METAS " _
                            & "(    CD_EMPRESA,             CD_FILIAL,                  NR_ANO,                    CD_USUARIO,             CD_USUARIOAT)" _
                            & "VALUES                                     " _
                            & "(" & Codigo_Empresa & ", " _
                            & Cd_Filial & ", " _
                            & Nr_Ano & ", " _
                            & Codigo_Usuario & ", " _
                            & Codigo_Usuario & ")")


            ' Novo keeps the typed year because it is numeric. The reload then shows the new row.
            Call Novo(0)

            Call Carrega_Grid_Itens()

            ' Places the cursor on January of the last row in CD_META order so the monthly values
            ' can be typed straight away.
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("VL_JANEIRO")
            End If

            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Adicionar_Intervalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adicionar_Intervalo.Click
        Call Gravar_Meta()
    End Sub
    Private Sub txt_NrAno_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrAno.GotFocus
        Call ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)
    End Sub
    Private Sub txt_NrAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAno.KeyPress
        ' NumerosD receives the current text along with the key code and returns the character to
        ' keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrAno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrAno.KeyDown
        Try
            ' Key code 13 is Enter, which creates the year row just as the Adicionar button does.
            If e.KeyCode = 13 Then
                Call Gravar_Meta()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrAno_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrAno.LostFocus
        Call SemFocus(Me, txt_NrAno, 1)
    End Sub
#End Region
#Region "EVENTOS DO TXT_FILIAL"
    ''' <summary>
    ''' Moves the cursor across the months after Enter. Enter_Coluna is True after a cell edit ends
    ''' and False for Enter without editing. When the grid's own Enter has already moved down a row,
    ''' Up followed by Right leaves the cursor one month to the right on the row just edited. From
    ''' December the cursor jumps to January of the current row index, and from the last row focus
    ''' goes to the year box.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)
        Try
            If Enter_Coluna = True Then

                Application.DoEvents()

                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    ' The last row gets only Right, since there is no row below for Enter to move
                    ' into.
                    If dgv_Detalhamento.CurrentRow.Index = dgv_Detalhamento.Rows.Count - 1 Then
                        SendKeys.Send("{RIGHT}")
                    Else
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")
                    End If
                Else
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            Else
                ' Without an edit, only Up is sent on columns other than December, and only when
                ' the row is not the last one.
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        SendKeys.Send("{UP}")
                    End If
                Else
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        ' From December the cursor is set to January of the current row index, and
                        ' then a Left key is queued.
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                        SendKeys.Send("{LEFT}")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Coluna is True here because this handler runs after an edit ends.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        Call Set_Coluna_Grid(True)
    End Sub
    ''' <summary>
    ''' Enter_Coluna is False here because Enter was pressed without ending an edit.
    ''' </summary>
    Private Sub dgv_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Set_Coluna_Grid(False)
        End If
    End Sub
    Private Sub txt_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A numeric code is checked against the branches of the global company. No match marks the
    ''' error and keeps focus through e.Cancel; a match shows its description. Non-numeric text
    ''' clears both the label and the mark. Text equal to txt_DescCampo skips the check.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            Dim Comando_Sql As String

            If IsNumeric(ed_Filial.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                ' This local recordset is opened for this one lookup and closed right after,
                ' unlike the form-level recordsets.
                Dim TbPedidoFilial As Recordset = New Recordset
                With TbPedidoFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Comando_Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPedidoFilial, Comando_Sql)
                Comando_Sql = String.Empty

                If TbPedidoFilial.RecordCount = 0 Then
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbPedidoFilial.Fields("DS_FILIAL").Value
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbPedidoFilial.Close()
                TbPedidoFilial = Nothing

            Else

                lbl_Filial.Text = ""
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the commission detail form with the argument 5.
    ''' </summary>
    Private Sub btn_Comissoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Comissoes.Click
        Call Centra_Detalhamento(My.Forms.frm_Filial_Metas_Comissao, 5)
    End Sub

    ''' <summary>
    ''' Sets the same frm_Nome value and Codigo_Pesquisado that this form's Shown handler checks,
    ''' then opens the branch form as an MDI child.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(ed_Filial.Text) Then
            Codigo_Pesquisado = ed_Filial.Text
        End If

        Call CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Filial, 0)
    End Sub
End Class
