' Maintains the TPN rows that belong to one NCM material, passed in through the constructor, in
' the table TBL_MATERIAIS_NCM_TPN. Load reads the user group's permissions into TbPermissoes,
' fills the grid with that NCM's rows and starts in new-record mode. Every later action (new,
' edit, save, delete, cancel, grid double-click) ends by calling Localizar or ControlaBotoes,
' which set the button and field states from those permissions. btnEditar.Enabled doubles as the
' edit flag: False means a record is being changed and not yet saved, which Localizar, Cancelar
' and FormClosing all test.
Imports dalroLor.Procedures
Imports System.Windows
Imports Mivorio.Empresarial.Entities.Estoque.Cadastros

Public Class FrmCadastroTPN
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and read by ControlaBotoes through its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR fields, so any button handling that runs before Load
    ''' finishes would read an empty recordset.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Supplies the NCM code that filters the grid and fills txtNumeroNCM and txtCdNCM; if the
    ''' constructor receives Nothing, the first use in Load throws and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private MaterialNcmAtual As MaterialNcm

    Public Sub New(ByVal materialNcm As MaterialNcm)
        InitializeComponent()
        Me.MaterialNcmAtual = materialNcm
    End Sub

    ''' <summary>
    ''' Columns are looked up by name, so the grid must already hold CD_TPN, CD_NCM, NR_CODIGO_TPN
    ''' and DS_TPN; a missing name raises an exception that the Catch passes to Trata_Erros. In Load
    ''' this runs after CarregaGrid.
    ''' </summary>
    Private Sub AlinhaHeader()
        Try

            ' Muda  alinhamento das colunas.
            dgvTpn.Columns("CD_TPN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvTpn.Columns("CD_NCM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvTpn.Columns("NR_CODIGO_TPN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvTpn.Columns("DS_TPN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvTpn.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub
    Private Sub CarregaImagens()

        Try


            ' Icons are taken by position from the main form's menu image list: indexes 0, 1, 2, 5
            ' and 6.
            btnNovo.Image = frm_Principal.img_Menus.Images(0)
            btnEditar.Image = frm_Principal.img_Menus.Images(1)
            btnExcluir.Image = frm_Principal.img_Menus.Images(2)
            btnSalvar.Image = frm_Principal.img_Menus.Images(5)
            btnCancelar.Image = frm_Principal.img_Menus.Images(6)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' The order matters: permissions must be loaded before Novo(1) reaches ControlaBotoes, and the
    ''' grid must be bound before AlinhaHeader styles its columns.
    ''' </summary>
    Private Sub FrmCadastroTPN_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim tabmgr = New nMivorio.TabOrder.TabOrderManager(Me)
        Dim schema As nMivorio.TabOrder.TabOrderManager.TabScheme

        Try

            WindowState = FormWindowState.Maximized


            schema = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabmgr.SetTabOrder(schema)
            ' Obtém permissões do grupo de usuários
            Get_Permissao_Usuario(TbPermissoes, Me)

            '' Carrega imagens associadas ao Menu
            CarregaImagens()

            '' Carrega configuraçãoes do Mdichild
            Carrega_Configuracoes_Formulario(Me)

            'Cria Eventos dos Textbox no Formulário 
            Cria_TxtFoco(Me)


            txtNumeroNCM.Text = Me.MaterialNcmAtual.Codigo

            Me.CarregaGrid()
            txtCdNCM.Text = Me.MaterialNcmAtual.Codigo
            AlinhaHeader()

            txtDescricaoTPN.Text = ""
            txtNumeroCdTPN.Text = ""
            ' Proposes the next key as the table's largest CD_TPN plus one, e.g. a maximum of 17
            ' gives 18; Novo(1) below computes the same value again.
            txtCdTPN.Text = Funcoes.retornarValorConsulta(Of Integer)("SELECT max(CD_TPN) + 1 FROM TBL_MATERIAIS_NCM_TPN", 0, False)


            ''Controla botões 
            Novo(1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try
    End Sub


    ''' <summary>
    ''' Controla picks the button mode passed on to ControlaBotoes (1 new, 3 edit, 4 view). The
    ''' record is reread from the database only while editing or when Controla is 4; otherwise the
    ''' screen keeps its values.
    ''' </summary>
    Private Sub Localizar(ByVal Controla As Integer)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            ' Or is not short-circuiting, so both sides are always evaluated; either being true is
            ' enough to reload.
            If btnEditar.Enabled = False Or Controla = 4 Then ''Verifica se estou no metodo atualiza ou se é o botao cancelar
                Dim consultaSql As String

                ' The record is found by the key in txtCdTPN, so callers set that box first, as
                ' the grid double-click does.
                consultaSql = String.Format("SELECT * FROM TBL_MATERIAIS_NCM_TPN WHERE CD_TPN = {0}", txtCdTPN.Text)
                FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_MATERIAIS_NCM_TPN", consultaSql)

                Me.CarregaGrid()
            Else
                Loading_Fim(False)
            End If

            ControlaBotoes(Controla)

            frm_Principal.st_Status.Text = "Pronto."


            ' Restores the NCM number after the tagged controls have been filled, so the box keeps
            ' showing the NCM this form was opened for.
            txtNumeroNCM.Text = Me.MaterialNcmAtual.Codigo

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Reloads only the rows of the current NCM and binds them through a new BindingSource on each
    ''' call, which drops the previous selection.
    ''' </summary>
    Private Sub CarregaGrid()

        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource()
            Dim Linha As Integer
            Dim consultaSql As String

            consultaSql = _
                String.Format( _
                    "SELECT CD_TPN, CD_NCM, NR_CODIGO_TPN, DS_TPN FROM TBL_MATERIAIS_NCM_TPN WHERE (CD_NCM = {0})",
                    Me.MaterialNcmAtual.Codigo)

            Loading_Inicia(False)
            Set_Data_Pesquisa(consultaSql, ds, "TBL_MATERIAIS_NCM_TPN", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("TBL_MATERIAIS_NCM_TPN").TableName
            dgvTpn.DataSource = bs

            ' With no rows, only the status text changes; with rows, the grid gets focus.
            If dgvTpn.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha > 0 Then
                    dgvTpn.Rows(0).Selected = False
                    dgvTpn.Rows(Linha).Selected = True
                End If
                dgvTpn.Focus()
            End If
            Loading_Fim(False)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' When the group has none of the three rights, the form goes read-only whatever Comando is.
    ''' Otherwise Comando 1 prepares a new record, 3 opens the current one for editing and 4 shows a
    ''' loaded record. Any other value, such as the 0 from Novo(0), matches no case and leaves the
    ''' buttons as they were.
    ''' </summary>
    Private Sub ControlaBotoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ''Verificar permissões de usuário============================================================================================================

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 ''Novo

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ''Checando se pode inclduir
                            Habilita_Campo(1, Me)
                            ' The key, and the NCM boxes below, stay disabled in every mode: the
                            ' key comes from the max-plus-one query and the NCM comes from the
                            ' constructor.
                            txtCdTPN.Enabled = False
                            Me.txtNumeroCdTPN.Text = ""
                            Me.txtDescricaoTPN.Text = ""

                            txtCdNCM.Enabled = False
                            txtNumeroNCM.Enabled = False
                        Else
                            Habilita_Campo(2, Me)
                            btnSalvar.Enabled = False
                            btnExcluir.Enabled = False
                        End If
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ''Altera
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            txtCdTPN.Enabled = False
                            btnSalvar.Enabled = True
                            ' Disabling Editar marks the form as having unsaved changes;
                            ' FormClosing and Cancelar check this flag.
                            btnEditar.Enabled = False
                            txtCdNCM.Enabled = False
                            txtNumeroNCM.Enabled = False

                            ' The delete right is checked only inside edit mode, so Excluir can
                            ' only be enabled after Editar has been pressed.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btnExcluir.Enabled = True
                            Else
                                btnExcluir.Enabled = False
                            End If
                        End If

                    Case 4 'localizar

                        Habilita_Campo(2, Me)
                        txtCdTPN.Enabled = False
                        Me.dgvTpn.Enabled = True
                        txtCdNCM.Enabled = False
                        txtNumeroNCM.Enabled = False
                        btnExcluir.Enabled = False

                        btnSalvar.Enabled = True
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btnSalvar.Enabled = False
                        End If

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btnEditar.Enabled = True
                        Else
                            btnEditar.Enabled = False
                        End If
                        frm_Principal.ErrorProvider.Clear()

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Comando is passed straight on to ControlaBotoes. Value 1 comes from the Novo button and from
    ''' Load; value 0 comes from Excluir after a delete or a confirmed cancel.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            btnSalvar.Enabled = True
            btnExcluir.Enabled = False
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            txtCdTPN.Text = Funcoes.retornarValorConsulta(Of Integer)("SELECT max(CD_TPN) + 1 FROM TBL_MATERIAIS_NCM_TPN", 0, False)

            ' Enabling Editar here clears the unsaved-changes flag, so closing right after Novo
            ' does not prompt to save.
            btnEditar.Enabled = True
            If Comando = 0 Then
                ''Sai se o botao novo estiver desabilitado
                If btnNovo.Enabled = False Then Exit Sub

                If btnEditar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(1)
                    End If
                End If
            End If
            ControlaBotoes(Comando)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' localiza is the mode Localizar uses after a successful write; the callers here pass 4, which
    ''' reloads the saved record and shows it in view mode. The result is True only when
    ''' GravarDadosPorTagFiltro succeeds, so FormClosing can cancel the close on failure.
    ''' </summary>
    Private Function Gravar(ByVal localiza As Integer) As Boolean

        Try
            If btnSalvar.Enabled = False Then Return False


            ' Each empty required box gets a mark on the shared ErrorProvider; the check below
            ' then rejects the save if any mark on this form is left, including marks set
            ' elsewhere.
            If txtDescricaoTPN.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txtDescricaoTPN, "Campo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If txtNumeroCdTPN.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txtNumeroCdTPN, "Campo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que Ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Return False
            End If

            ' The write is matched on CD_TPN taken from txtCdTPN, which holds the proposed
            ' max-plus-one value for a new record or the loaded key for an existing one.
            Dim filtro = String.Format("CD_TPN = {0} ", txtCdTPN.Text)
            If FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, "TBL_MATERIAIS_NCM_TPN", filtro, "CD_TPN") Then
                Localizar(localiza)
                Gravar = True
            Else
                Gravar = False
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
            Gravar = False

        End Try
    End Function
    Private Sub Alterar()
        ControlaBotoes(3)
    End Sub
    ''' <summary>
    ''' Runs both for a real close and for the synthetic event raised by Escape. Yes saves with
    ''' Gravar(4) and cancels the close if the save fails. No clears the error marks. Cancel keeps
    ''' the form open. For a close whose reason is MdiFormClosing, the form disposes itself.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            ' ==================================================================================================================================================
            ' Verificações de Rotina ao Fechar Formulário
            ' ==================================================================================================================================================
            If btnEditar.Enabled = False Then
                Select Case MsgBox("Cadastro não salvo." & Chr(13) & "Salvar Registro?", _
                                   MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, _
                                   My.Application.Info.Title)
                    Case MsgBoxResult.Yes
                        If Gravar(4) Then
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Else
                            e.Cancel = True
                        End If
                    Case MsgBoxResult.No
                        ''Se optar por sair sem salvar e fechar a tela sempre limpar erros
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            Me.Dispose()
                        End If
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        Exit Sub
                End Select
            Else

                ' With nothing being edited there is no prompt, so Escape closes the form at once
                ' through this Dispose.
                If e.CloseReason = CloseReason.MdiFormClosing Then
                    Me.Dispose()
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' The same button deletes or cancels. Deleting needs Excluir enabled and txtNumeroNCM
    ''' disabled; any other state asks whether to drop the entry. Both paths, once confirmed, clear
    ''' the TPN boxes and start a new record with Novo(0).
    ''' </summary>
    Private Sub Excluir()

        If btnExcluir.Enabled = True And txtNumeroNCM.Enabled = False Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            If MsgBox(String.Format("Confirma Exclusão do item {0}?", txtNumeroCdTPN.Text), _
                      MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                      My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            '' Deleta registro da TABELA TBL_MATERIAIS_NCM_TPN
            Loading_Inicia(False)

            Try

                ' A failed delete is reported but not rethrown, so the grid still reloads and the
                ' form still moves on to a new record.
                Deleta_Dados("TBL_MATERIAIS_NCM_TPN", String.Format("CD_TPN = {0}", txtCdTPN.Text))

            Catch ex As Exception
                Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Name, Nothing)

            End Try

            CarregaGrid()
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                      My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        End If

        txtCdTPN.Text = ""
        txtNumeroCdTPN.Text = ""
        txtDescricaoTPN.Text = ""

        Me.Novo(0)

    End Sub


    Private Sub BtnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub BtnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(1)
    End Sub

    Private Sub BtnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub


    Private Sub BtnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar(4)
    End Sub

    ''' <summary>
    ''' While editing, Localizar(3) rereads the stored record and keeps edit mode; otherwise
    ''' Localizar(1) keeps the screen values and goes back to new-record mode.
    ''' </summary>
    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        If btnEditar.Enabled = False Then
            Localizar(3)
        Else
            Localizar(1)
        End If
    End Sub

    Private Sub DgvDetalhamento_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTpn.CellDoubleClick
        Dim itemMenu As Integer
        '' Carrega dados do item selecionado no Grid
        If dgvTpn.RowCount > 0 Then
            ' The clicked row's key is copied first because Localizar(4) loads the record by
            ' txtCdTPN.
            txtCdTPN.Text = dgvTpn.CurrentRow.Cells("CD_TPN").Value.ToString()
            itemMenu = 4
            Localizar(itemMenu)
        End If
    End Sub

    Private Sub TxtNumeroCdTPN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroCdTPN.KeyPress
        ' Every typed character passes through Funcoes.Letras, whose returned character replaces
        ' the key pressed.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub TxtNumeroCdTPN_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumeroCdTPN.KeyDown
        ' ==================================================================================================================================================
        ' Conseguindo Passar com o Enter nos Campos
        ' ==================================================================================================================================================
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next control in the tab order set up in Load.
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub TxtDescricaoTPN_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDescricaoTPN.KeyDown
    End Sub

    Private Sub FrmCadastroTPN_KeyDown(ByVal sender As System.Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Builds close arguments with reason MdiFormClosing and Cancel preset to True. The
            ' handler does not read the Cancel value it receives and disposes the form when the
            ' reason is MdiFormClosing, so Escape closes the form unless the user chooses Cancel
            ' or the save fails.
            Dim event_close As New _
                System.Windows.Forms.FormClosingEventArgs( _
                    CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, event_close)
        End If
    End Sub

    Private Sub TxtDescricaoTPN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescricaoTPN.KeyPress

        ' Enter in the description is consumed and saves the record, as the Salvar button does;
        ' other keys go through the same Letras filter as the TPN number box.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            Gravar(4)
        Else
            e.KeyChar = Funcoes.Letras(e.KeyChar, False)
        End If
    End Sub
End Class
