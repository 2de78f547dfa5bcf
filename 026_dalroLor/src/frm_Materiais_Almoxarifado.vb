' Windows Forms screen that creates, loads, edits, deletes and prints stock-location rows of
' TBL_MATERIAIS_ALMOXARIFADO through ADODB recordsets. Every toolbar button sends its shortcut key
' with SendKeys, so each action runs through the form's KeyDown handler, which calls Novo, Gravar,
' Localizar, Relatorio, Alterar, Excluir or Cancelar. TbPermissoes is filled at Load and holds the
' user's include, change and delete flags; Controla_Botoes, Relatorio, KeyDown and FormClosing
' read it, so it must be open first. A numeric lbl_Cod means a saved record is on screen and a
' non-numeric one means a new record, while a disabled btn_Editar marks edit mode.
' Codigo_Pesquisado carries the code that Localizar loads, and Localizar ends in
' Controla_Botoes(4), which snapshots the screen for change logging.
#Region "Imports"

Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.UI
Imports Ninject
#End Region

Public Class frm_Materiais_Almoxarifado

#Region "Variaveis"

    ''' <summary>
    ''' Holds the row being saved or shown. Localizar opens it on the SEL_MATERIAIS_ALMOXARIFADO
    ''' view, and Gravar then writes into that same open row when lbl_Cod is numeric. It opens an
    ''' empty set on the table only when the recordset is closed or the record is new.
    ''' </summary>
    Private TbAlmoxarifado As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, with X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags. Several handlers read its fields directly, so they expect it open and positioned on a
    ''' row.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela. A length of 1, as left by ReDim (0), means
    ''' no baseline exists yet, so no change log is written.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Built in Load and used only by ValidarIntegracaoEcommerce to decide whether the e-commerce
    ''' option may be edited.
    ''' </summary>
    Private _pedidoServico As PedidoServico
    Private _buscaFilialServico As BuscaFilialServico

#End Region

#Region "Procedures"

    Private Function Get_Permissao_User_OLD() As Byte

        ' Queries the permissions view by this form's Name and the user code and opens the result
        ' into TbPermissoes. It then marks the caption read-only when the user may neither
        ' include, delete nor change.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            Application.DoEvents()

            Dim Sql As String

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco

                ' 3 is adUseClient, a client-side cursor.
                .CursorLocation = 3

                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                      "(DS_NOMEFORM = '" & Name & "') AND " & _
                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)

            End With

            Sql = String.Empty

            ' All three flags False is the read-only case; any single True leaves the caption
            ' unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Text = Text + " - SOMENTE LEITURA"

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Atribui as imagens aos botões da Barra de Menu
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub Carrega_Imagens()

        ' Image indexes 0 to 9 follow the toolbar's button order; the change-history button uses
        ' index 96 of the same shared list.
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)

            btn_Editar.Image = frm_Principal.img_Menus.Images(1)

            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)

            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)

            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)

            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    ''' <summary> 
    ''' Parâmetros Aceitáveis 
    ''' 1: Novo Registro 
    ''' 3: Botão Alterar Clicado 
    ''' 4: Após Inclusão ou Alteração de Registro. 
    ''' </summary> 
    ''' <param name="Comando"></param>
    ''' <remarks></remarks>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        ' Command 1 prepares a blank record, 3 enters edit mode and 4 returns to view mode after a
        ' load or save. Any other value changes no button, but the status text is still reset.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            ' A user with no include, change or delete rights always lands here, whatever Comando
            ' is. Fields go through Habilita_Campo(2) and the write buttons are disabled, and the
            ' snapshots are not touched.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False

                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False

                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case Is = 1 'Novo Registro

                        ' Save and Delete follow the include right; Delete on an unsaved record
                        ' only asks to discard it (see Excluir).
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False

                            btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one element means the first
                        ' Controla_Botoes(4) after saving this new record finds Anterior.Length =
                        ' 1 and logs nothing. It only stores the baseline for later edits.
                        ReDim Vetor_Dados_Atual(0)

                        ReDim Vetor_Dados_Anterior(0)

                        ' Gravar stores SelectedIndex as the field value, so a new record defaults
                        ' to stored value 1 for this option.
                        cmb_Permite_Vender.SelectedIndex = 1

                        btn_Novo.Enabled = False

                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        ' txt_Codigo only shows the next number as a hint. The real key is read
                        ' back from the recordset after Gravar's Update and placed in lbl_Cod.
                        txt_Codigo.Text = Busca_MaxItem("CD_ALMOXARIFADO", "TBL_MATERIAIS_ALMOXARIFADO", "")

                        txt_Filial.Text = Codigo_Filial

                        ' Runs the branch lookup directly with a throwaway CancelEventArgs so
                        ' lbl_Filial shows the default branch name. Its Cancel result is ignored
                        ' here.
                        Dim Tabela As New CancelEventArgs

                        Call txt_Filial_Validating(Me, Tabela)

                        ' Clears error icons left by the lookup above so a fresh record starts
                        ' without marked fields.
                        frm_Principal.ErrorProvider.Clear()

                    Case Is = 3 'Alterando registro

                        ' Without the change right this case does nothing, so the buttons keep
                        ' their view-mode state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False

                            ' Delete during an edit depends on its own right, separate from the
                            ' change right.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    Case Is = 4 'Depois da Inclusão ou Alteração de Registro

                        ' View mode: Habilita_Campo(2), Save, Delete and Cancel off, and New and
                        ' Edit follow their rights.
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

                        frm_Principal.ErrorProvider.Clear()

                        ' The current screen values become Atual. Only when a previous baseline
                        ' exists (length above 1) are both arrays passed to
                        ' Grava_Vetor_Dados_Tela, keyed by lbl_Cod, to record what changed.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me,
                                                                     "TBL_MATERIAIS_ALMOXARIFADO",
                                                                     lbl_Cod.Text,
                                                                     Vetor_Dados_Atual,
                                                                     Vetor_Dados_Anterior)

                        ' The just-loaded values become the baseline that the next save after an
                        ' edit is compared against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' An unsaved record is saved first. If validation stops the save, lbl_Cod stays
            ' non-numeric and no report is produced.
            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' With the change right, a disabled Edit button means the screen is in edit mode,
                ' so the user is offered a save before printing.
                If (TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False) Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter selects only the shown record; for code 12 it reads
            ' {SEL_MATERIAIS_ALMOXARIFADO.CD_ALMOXARIFADO} = 12.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_ALMOXARIFADO.CD_ALMOXARIFADO} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Almoxarifado.lay",
                    "RELAÇÃO DE ALMOXARIFADOS CADASTRADOS.",
                    "Relatório de Almoxarifados Cadastrados", Nothing, "", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' The shortcut key reaches this method even when the button is disabled, so the button
            ' state is the gate.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database, dropping unsaved edits; otherwise the
            ' screen is reset to a new blank record.
            If IsNumeric(lbl_Cod.Text) = True Then

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Else

                Type_Cast(Me)

                Call Controla_Botoes(1)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' Same gate as Alterar: the shortcut key bypasses the disabled button, so its state is
            ' checked here.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Almoxarifado : " & txt_Almoxarifado.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' Stock rows for this location are removed before the location row itself, so none
                ' remain holding the deleted code.
                Deleta_Dados("TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO", "(CD_ALMOXARIFADO = " & lbl_Cod.Text & ")")

                Deleta_Dados("TBL_MATERIAIS_ALMOXARIFADO", "(CD_ALMOXARIFADO = " & lbl_Cod.Text & ")")

            Else

                ' An unsaved record has nothing in the database, so deleting only means discarding
                ' what was typed.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Novo(2) skips the save prompt, closes TbAlmoxarifado and resets the screen to a new
            ' record.
            Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub Gravar(Comando As Byte)

        Try

            ' Shortcut and other callers reach this method regardless of the button, so a disabled
            ' Save means nothing is saved.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moving focus with a Tab fires the current control's Validating handler; the DoEvents
            ' below lets the queued key be processed before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' Both required fields only set error icons here; Verifica_ErrorProvider then checks
            ' every icon on the form, including ones left by earlier Validating handlers.
            If Trim(txt_Almoxarifado.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider,
                                                                   txt_Almoxarifado,
                                                                   "Nome do Almoxarifado é Obrigatório.",
                                                                   ErrorIconAlignment.MiddleLeft)

            If Trim(txt_Filial.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider,
                                                                   txt_Filial,
                                                                   "Código da Filial é Obrigatório.",
                                                                   ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                           MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            Else

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

                Application.DoEvents()

                Loading_Inicia(False)

                With TbAlmoxarifado

                    Dim Sql As String = ""

                    ' State 0 means closed. An empty set is opened on the table (no row has code
                    ' 0) with a dynamic cursor (2) and pessimistic lock (2), only to obtain a row
                    ' layout for AddNew.
                    If .State = 0 Then

                        Sql = "SELECT * FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE (CD_ALMOXARIFADO = 0)"

                        .Open(Sql, , 2, 2)

                        Sql = String.Empty

                    ElseIf Not IsNumeric(lbl_Cod.Text) Then

                        .Close()

                        Sql = "SELECT * FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE (CD_ALMOXARIFADO = 0)"

                        .Open(Sql, , 2, 2)

                        Sql = String.Empty

                    End If

                    ' Only a new row gets the creating user; the updating user, branch, company
                    ' and other fields are written on every save.
                    If Not IsNumeric(lbl_Cod.Text) Then

                        .AddNew()

                        .Fields("CD_USUARIO").Value = Codigo_Usuario

                    End If

                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    .Fields("CD_FILIAL").Value = txt_Filial.Text

                    .Fields("CD_EMPRESA").Value = Codigo_Empresa

                    .Fields("DS_ALMOXARIFADO").Value = txt_Almoxarifado.Text

                    ' Each combo's SelectedIndex is stored as its value, and Localizar turns the
                    ' value back into the index, so the item order of these combos must match the
                    ' stored values.
                    .Fields("X_PERMITE_VENDER").Value = cmb_Permite_Vender.SelectedIndex

                    .Fields("X_DEDUZIR_CONSULTA_ESTOQUE").Value = cmb_Deduzir_Estoque.SelectedIndex

                    .Fields("X_INTEGRAR_ECOMMERCE").Value = cmb_Integrar_Ecommerce.SelectedIndex

                    ' Blank or whitespace-only notes are stored as NULL rather than spaces.
                    If Trim(txt_OBS.Text) <> "" Then

                        .Fields("DS_OBS").Value = txt_OBS.Text

                    Else

                        .Fields("DS_OBS").Value = DBNull.Value

                    End If

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    .Update()

                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' For a new record the key is read back from the recordset after Update; existing
                ' records keep their code.
                If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = TbAlmoxarifado.Fields("CD_ALMOXARIFADO").Value

                Codigo_Pesquisado = lbl_Cod.Text

                ' Reloading through the view refreshes labels such as user names and dates and
                ' returns the buttons to view mode through Controla_Botoes(4).
                Call Localizar()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            ' If the failure left a pending row on a valid position, the unsaved change is dropped
            ' so the recordset is not left mid-edit.
            If TbAlmoxarifado.State = 1 AndAlso Not TbAlmoxarifado.BOF AndAlso Not TbAlmoxarifado.EOF Then TbAlmoxarifado.CancelUpdate()

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub Localizar()

        Try

            ' 0 means no code was requested, so the screen is left as it is.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbAlmoxarifado

                Dim Sql As String = ""

                ' The recordset may still be open from a save or an earlier load and must be
                ' closed before it is reopened.
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ALMOXARIFADO WHERE (CD_ALMOXARIFADO = " & Codigo_Pesquisado & ")"

                .Open(Sql, , 2, 2)

                ' Clearing the code after opening stops a later Shown event or repeated call from
                ' loading it again.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then lbl_Cod.Text = (.Fields("CD_ALMOXARIFADO").Value)

                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = (.Fields("CD_FILIAL").Value)

                ' The branch name is copied only when the branch code is numeric, the same check
                ' as for txt_Filial above.
                If IsNumeric(.Fields("CD_FILIAL").Value) Then lbl_Filial.Text = (.Fields("DS_FILIAL").Value)

                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then txt_Codigo.Text = (.Fields("CD_ALMOXARIFADO").Value)

                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = (.Fields("DS_ALMOXARIFADO").Value)

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = (.Fields("DS_OBS").Value)

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = (.Fields("DT_CADASTRO").Value)

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = (.Fields("DT_ATUALIZACAO").Value)

                ' Reverses Gravar's mapping: the stored flag becomes the combo index.
                cmb_Permite_Vender.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITE_VENDER").Value)

                cmb_Deduzir_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_DEDUZIR_CONSULTA_ESTOQUE").Value)

                cmb_Integrar_Ecommerce.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRAR_ECOMMERCE").Value)

            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

            Application.DoEvents()

            With TbAlmoxarifado

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = (.Fields("DS_LOGIN").Value)

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = (.Fields("DS_LOGINAT").Value)

            End With

            ' Validating handlers exit when a control's text equals txt_DescCampo. Setting it to
            ' the focused control's loaded text stops that control, such as txt_Codigo showing 12,
            ' from running its lookup again when focus leaves.
            If IsNothing(ActiveControl) = False Then txt_DescCampo = ActiveControl.Text

            ' View mode and the change-log baseline are set only after all fields are filled, so
            ' the snapshot reflects the loaded record.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            ' Command 0 comes from the user and is gated by the New button. In edit mode the user
            ' is offered a save, and if errors remain afterwards the current data stays on screen.
            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)

                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                    End If

                End If

            End If

            ' Command 2 comes from Excluir. Closing the recordset makes the next Gravar take the
            ' State 0 path and open an empty set.
            If Comando = 2 Then

                If TbAlmoxarifado.State = 1 Then TbAlmoxarifado.Close()

            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Eventos"

    Private Sub frm_Materiais_Almoxarifado_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Both recordsets are closed only when open (State 1) before their references are
            ' dropped.
            If TbAlmoxarifado.State = 1 Then TbAlmoxarifado.Close()

            TbAlmoxarifado = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Almoxarifado_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            ' Only users with the change right can hold unsaved edits, so only they get the
            ' unsaved-record prompt.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Text + " não salvo." + vbCr + "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case Is = vbCancel

                            e.Cancel = True

                            Exit Sub

                        Case Is = vbYes

                            Call Gravar(0)

                        Case Is = vbNo

                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, choosing No disposes this child form
                            ' at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Dispose()

                            End If

                    End Select

                End If

                ' If saving left error icons (for example Yes with a blank name), the close is
                ' cancelled so the user can fix the fields.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Almoxarifado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            ' Each shortcut acts only without Shift. The toolbar buttons send these same keys, so
            ' keyboard and buttons share one path.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                Call Novo(0)

                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                ' Before searching, an edit on a code that Verifica_Localizar accepts is offered
                ' for saving; declining clears the error icons so the check below does not block
                ' the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If (Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_ALMOXARIFADO", "CD_ALMOXARIFADO", 0)) = True Then

                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If

                        End If

                    End If

                End If

                ' Unresolved errors, for example from a save just attempted, stop the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                frm_Nome = Name

                ' The search screen is expected to leave the chosen code in Codigo_Pesquisado; if
                ' it stays 0, Localizar returns without changes.
                Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Almoxarifado", False, False)

                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False

                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                ' Focus moves to the code field before Cancelar so the field being edited is
                ' validated before the screen is reloaded or cleared.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                ' Passes both the table and the view names used by this screen.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_ALMOXARIFADO", "SEL_MATERIAIS_ALMOXARIFADO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False

                Me.Close()

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Almoxarifado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            ' Passed to Enter_Tab for every key press on the form.
            Call Enter_Tab(Me, e)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub


    Private Sub frm_Materiais_Almoxarifado_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' Permissions are loaded first because Novo(0), below, reaches Controla_Botoes, which
            ' reads them.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbAlmoxarifado

                ' The shared recordset gets its connection and client-side cursor once; later Open
                ' calls in Gravar and Localizar pass no connection.
                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = 3

            End With

            ' Both services take a BancoContexto from the Ninject kernel and must exist before
            ' ValidarIntegracaoEcommerce runs below.
            _pedidoServico = New PedidoServico(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.[Get](Of BancoContexto)())
            _buscaFilialServico = New BuscaFilialServico(IoC.Kernel.[Get](Of BancoContexto)())

            ' Leaves the screen on a new blank record.
            Call Novo(0)

            ' The e-commerce option stays enabled only when the check passes; otherwise its label
            ' and combo are disabled but the combo's value is still saved.
            If (Not ValidarIntegracaoEcommerce()) Then
                Me.label_IntegrarEcommerce.Enabled = False
                Me.cmb_Integrar_Ecommerce.Enabled = False
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    Private Function ValidarIntegracaoEcommerce() As Boolean
        ' True only when the current company exists and uses stock-location control, and its order
        ' configuration exists with both mobile keys set. A missing company or configuration gives
        ' False, as does either key being Nothing.
        Dim empresaAtual As Empresa = _buscaFilialServico.BuscarEmpresa(CInt(Codigo_Empresa))

        Dim configuracao = (_pedidoServico.BuscarConfiguracaoPedido(CInt(Codigo_Empresa), CInt(Codigo_Filial)))

        If empresaAtual Is Nothing OrElse configuracao Is Nothing Then
            Return False
        End If

        Return empresaAtual.UsaControleAlmoxarifado AndAlso (configuracao.MobileChaveAplicacao IsNot Nothing AndAlso configuracao.MobileChaveEmpresa IsNot Nothing)
    End Function

    Private Sub txt_Almoxarifado_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Almoxarifado.GotFocus

        ' The last argument differs from txt_Filial's handler, which passes 1.
        ComFocus(Me, txt_Almoxarifado, "Nome do Almoxarifado.", 0)

    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress

        ' Every typed character is passed through Letras before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Almoxarifado_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating

        Try

            ' Unchanged text, compared with the value recorded by Localizar or the focus handlers,
            ' skips validation.
            If txt_Almoxarifado.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Trim(txt_Almoxarifado.Text) = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "O Nome do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                ' Passing an empty message removes any earlier error icon for the field.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

        Try

            ' Turns the click into the New shortcut key so the form's KeyDown handler does the
            ' work; the other buttons below follow the same pattern.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' Records this form as the caller before the search shortcut is sent.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Materiais_Almoxarifado_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' When opened from another screen marked CHAMOU_CADASTRO with a code above 0, that
            ' record is loaded once the form is visible.
            Select Case frm_Nome

                Case Is = "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try


    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus

        SemFocus(Me, txt_Almoxarifado, 1)

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' Change history exists only for a saved record with a numeric code.
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

        frm_Nome = Name

        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus

        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)

    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus

        SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        ' Enter in the notes box saves at once, under the same Save-button gate as the toolbar.
        If e.KeyCode = Keys.Enter Then

            Call Gravar(0)

        End If

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.GotFocus

        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        ' Every typed character is passed through Numeros, applied to its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus

        SemFocus(Me, txt_Codigo, 1)

    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Unchanged text skips the lookup, which also avoids reloading the record Localizar
            ' just filled in.
            If txt_Codigo.Text = txt_DescCampo Then

                Exit Sub

            Else

                ' Non-numeric text does nothing; only a number triggers a search.
                If IsNumeric(txt_Codigo.Text) = True Then

                    Dim TbLocal As New ADODB.Recordset

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                    Application.DoEvents()

                    Dim Sql As String

                    With TbLocal

                        .ActiveConnection = ConexaoBd.CnBanco

                        .CursorLocation = 3

                        Sql = "SELECT CD_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                              "WHERE (CD_ALMOXARIFADO = " & txt_Codigo.Text & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbLocal, Sql)

                        Sql = String.Empty

                        ' RecordCount depends on the client-side cursor (3) set above.
                        If (.RecordCount > 0) Then

                            Codigo_Pesquisado = (.Fields("CD_ALMOXARIFADO").Value)

                            Call Localizar()

                        Else

                            ' The code field only searches: an unknown code is cleared and the
                            ' screen returns to a new record through Novo(0), which may first
                            ' offer to save.
                            MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                            If txt_Codigo.Enabled Then txt_Codigo.Focus()

                            txt_Codigo.Text = ""

                            Call Novo(0)

                        End If

                        ' The temporary recordset is closed inside the With block after use,
                        ' whether or not a row was found.
                        .Close()

                        TbLocal = Nothing

                    End With

                End If

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.GotFocus

        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus

        Call SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The search key opens the branch search, the same as clicking its button.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Filial_Click(sender, e)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' An empty branch is flagged but not cancelled, so focus may still leave the field.
            If txt_Filial.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            ' Unchanged text skips the database lookup.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                Application.DoEvents()

                Dim Tabela As New ADODB.Recordset

                With Tabela

                    Dim Sql As String

                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = 3

                    ' Branches are looked up only within the current company, so a code from
                    ' another company is rejected.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " &
                          "WHERE CD_FILIAL = " & txt_Filial.Text & " " &
                          "AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps focus on the field until a valid branch code is
                        ' entered.
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Tabela = Nothing

                End With

            Else

                ' Non-numeric text clears the branch name and its error icon.
                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                       Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            ' Records this form as the caller before the branch search screen opens.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Name, Nothing)

        End Try

    End Sub

#End Region

End Class
