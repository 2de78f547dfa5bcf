' Drives a Windows form that creates, loads, edits, deletes and prints header rows of
' TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS (company, branch, entity, date and notes), while the
' item lines are edited in a separate detail form. Each toolbar button only sends its shortcut
' key, so the actions funnel through the form's KeyDown handler into Novo, Gravar, Localizar,
' Alterar, Excluir, Cancelar and Relatorio. Gravar writes through the shared recordset
' TbApuracao_Estoque and then calls Localizar, which reopens that recordset on the SEL_ view,
' fills the controls and the EstoqueTercerios entity, and ends in Controla_Botoes(4).
' Controla_Botoes switches between new (1), editing (3) and viewing (4) states using the user's
' permission row in TbPermissoes, which must be loaded at form load before any handler reads it.
' Shared globals such as Codigo_Pesquisado, frm_Nome, frm_Chamou and txt_DescCampo carry the
' chosen code and the caller context between this form and the search or register forms.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities.EntitiesModels
Imports Mivorio.Empresarial.Repositorio


Partial Public Class frm_Apuracao_Estoque_Terceiros
    'CLASSE GLOBAIS
    Private TbApuracao_Estoque As New Recordset
    ''' <summary>
    ''' Holds the current user's permission row for this form; it is filled at load and read by
    ''' Controla_Botoes, Relatorio, the search shortcut, FormClosing and the notes and items
    ''' handlers, so its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields must exist before any of them
    ''' run. FormClosed closes it and sets it to Nothing, after which nothing may read it.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Entity copy of the loaded header; Localizar replaces it with a new instance on every load
    ''' and fills a property only when the matching column holds a usable value, so for a new,
    ''' unsaved record it keeps its defaults.
    ''' </summary>
    Public EstoqueTercerios As New InventarioEstoqueTerceiro

    'VETOR DE VALIDAÇÃO DOS DADOS FRM + CODIGO
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Screen snapshots used to log changes: Controla_Botoes(4) fills Vetor_Dados_Atual, writes the
    ''' differences against Vetor_Dados_Anterior when that holds a real snapshot (more than one
    ''' element), and then keeps the current one as the next baseline. Mode 1 resets both to a
    ''' single empty element, so the first load after a new record only sets the baseline and logs
    ''' nothing.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

#Region "Metodos"

    ''' <summary>
    ''' Opens the permission row from SEL_PESQUISA_PERMISSOES_USUARIOS for this form's name and the
    ''' logged user into TbPermissoes, then marks the window title as read-only when the user may
    ''' neither include, delete nor alter. Errors are reported through Trata_Erros instead of being
    ''' thrown to the caller.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint with the waiting message before the blocking
            ' query runs; the same pairing recurs throughout the form.
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim S As String
            S = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                    "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, S)
            S = String.Empty
            'VERIFICA SE TEM PERMISSÃO APENAS DE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the shared frm_Principal.img_Menus list, with the
    ''' history button taking index 96, so reordering that list changes these icons. An index
    ''' outside the list raises an error that Trata_Erros reports, and the buttons after it in this
    ''' sequence are then left without icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 prepares a blank new record, 3 unlocks the loaded
    ''' record for editing, 4 shows a loaded record locked and logs its changes. When the permission
    ''' row grants none of include, delete or alter, every mode ends the same way: fields locked and
    ''' Novo, Salvar, Editar and Excluir disabled. Other Comando values change nothing but still run
    ''' Configura_Campos. Other handlers, after checking X_ALTERAR, read a disabled btn_Editar as a
    ''' record being entered or edited.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            'VERIFICA SE TEM PERMISSÃO APENAS DE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Without include permission the blank form is still reset and defaulted
                        ' below, but its fields stay locked and it cannot be saved.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        'reinciar vetor de controle de save
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Dim e As New System.ComponentModel.CancelEventArgs
                        txt_Empresa.Text = Codigo_Empresa
                        ' The Validating handlers are called directly with a fresh CancelEventArgs
                        ' so the session's company and branch codes fill their description labels
                        ' and error icons; any Cancel they set is ignored here.
                        Call txt_Empresa_Validating(Me, e)
                        Dim f As New System.ComponentModel.CancelEventArgs
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Call System.Windows.Forms.Application.DoEvents()
                        txt_Filial.Text = Codigo_Filial
                        Call txt_Filial_Validating(Me, f)
                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        ' The code box only shows the value Busca_MaxItem returns for
                        ' CD_LANCAMENTO; the key actually stored comes from Busca_Identity after
                        ' the insert in Gravar, and the code box's own Validating treats typed
                        ' codes as searches.
                        txt_Codigo.Text = Busca_MaxItem("CD_LANCAMENTO", "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS", "")
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission mode 3 leaves every control as it was; Alterar
                        ' reaches this point only when btn_Editar was enabled, and mode 4 enables
                        ' it only with that permission.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Call Habilita_Campo(2, Me)
                        ' Viewing mode locks the fields and re-enables Novo and Editar only as the
                        ' permissions allow, while Salvar, Excluir and Cancelar stay off until
                        ' Editar is pressed.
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
                        ' MONTA VETOR COM OS DADOS DA TELA PARA VALIDAÇÃO
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Example: load record 7, which only stores the baseline; press Editar,
                        ' change the notes and save; Gravar calls Localizar, which comes back
                        ' here, so Atual now differs from Anterior and Grava_Vetor_Dados_Tela
                        ' receives both with lbl_Cod 7 as the record code.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            ' Configura_Campos runs after every mode, including the read-only branch, so it sees
            ' the final enabled state of the controls.
            Call Configura_Campos(Me)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the shown record, saving first when needed: a new record is saved without asking and
    ''' printing stops if no numeric code came back; a loaded record that a user with alter
    ''' permission is entering or editing gets a save prompt. The record-selection formula is left
    ''' in the shared Ds_Formula_Relatorio before Centra_Relatorio runs with the layout
    ''' rel_Contagem_Estoque.lay.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            ' The print-settings form is shown first; the selection formula below is built from
            ' lbl_Cod, which the checks above have left numeric.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS.CD_LANCAMENTO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Contagem_Estoque.lay", "CONTAGEM ESTOQUE", "Relatório de Contagem.", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only when btn_Editar is enabled, which keeps the keyboard shortcut from
    ''' skipping the permission and state rules that decide that button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes: a record with a numeric code is reread from the database through
    ''' Localizar, otherwise the form is reset to a blank new record through Type_Cast and mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, asks for confirmation and deletes the item rows before the header row,
    ''' both filtered by the same CD_LANCAMENTO; for an unsaved one it only asks whether to drop the
    ''' entry. Both paths end in Novo(2), which closes TbApuracao_Estoque so that the next save
    ''' opens a fresh recordset and inserts.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
                ' record.
                If MsgBox("Confirma Exclusão da Contagem : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Contagem."
                System.Windows.Forms.Application.DoEvents()
                Call Loading_Inicia(False)
                ' Item rows go first so no item row is left pointing at a header that has already
                ' been removed.
                Call Deleta_Dados("TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Call Novo(2)
            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts or updates the header through TbApuracao_Estoque: with no numeric lbl_Cod a row is
    ''' added, otherwise the row Localizar left current is overwritten. It then reloads through
    ''' Localizar, which sets mode 4. Errors are reported by Trata_Erros and not thrown, so callers
    ''' test lbl_Cod afterwards to learn whether a new record was saved.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Sending Tab moves focus off the field being typed in, and the DoEvents below
            ' processes that key, so the field's Validating handler runs before the required-field
            ' checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Entidade.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' Any error icon still set on the form, including ones left by the field validators,
            ' blocks the save and sends focus to a flagged control.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            Dim S As String
            With TbApuracao_Estoque
                ' When nothing is open (first save of a new record, or after Novo(2)), the table
                ' is opened filtered on CD_LANCAMENTO = 0 to get an updatable recordset with its
                ' columns for AddNew; the arguments 2, 2 are the ADO values for a dynamic cursor
                ' and a pessimistic lock.
                If .State = 0 Then
                    S = "SELECT * FROM DBO.TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS " & _
                    "WHERE (CD_LANCAMENTO = 0)"
                    .Open(S, , 2, 2)
                    S = String.Empty
                End If
                ' The creating user is written only on insert; CD_USUARIOAT and the update time
                ' are written on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' CD_EMPRESA comes from the session's Codigo_Empresa, not from txt_Empresa, while
                ' branch and entity are taken from their text boxes.
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row gets its code from Busca_Identity on the table; Localizar then reopens the
            ' recordset on that code through Codigo_Pesquisado.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS")
            End If
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' On failure, pending changes are cancelled only when the recordset is open and on a
            ' row, so a failed AddNew or field assignment is not carried into the next save.
            If TbApuracao_Estoque.State = 1 AndAlso Not TbApuracao_Estoque.BOF AndAlso Not TbApuracao_Estoque.EOF Then TbApuracao_Estoque.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the header whose code is in the shared Codigo_Pesquisado and does nothing when that is
    ''' 0. It reopens TbApuracao_Estoque on the SEL_ view and copies each column into its control
    ''' and into a new EstoqueTercerios only when it holds a number, a date or a non-null value, so
    ''' DBNull does not reach those Text properties. With no row found it stops before touching the
    ''' buttons; on success it ends in Controla_Botoes(4).
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            Dim S As String = ""
            With TbApuracao_Estoque
                EstoqueTercerios = New InventarioEstoqueTerceiro
                ' Closing first lets the same object be reopened; it stays open afterwards,
                ' positioned on the loaded row, which is the row Gravar overwrites when lbl_Cod is
                ' numeric.
                If .State = 1 Then .Close()
                Call Loading_Principal(True)
                S = "SELECT * FROM DBO.SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS " & _
                        "WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(S, , 2, 2)
                ' Cleared right after the query, so a later Localizar call with no new code exits
                ' at the zero check.
                Codigo_Pesquisado = 0
                S = String.Empty
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                ' CD_LANCAMENTO fills both the search box and lbl_Cod; a numeric lbl_Cod is what
                ' the rest of the form treats as a saved record.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                    txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                    lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                    EstoqueTercerios.Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                End If
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then
                    txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                    EstoqueTercerios.Cd_Empresa = .Fields("CD_EMPRESA").Value
                End If
                If IsNumeric(.Fields("CD_FILIAL").Value) Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                    EstoqueTercerios.Cd_Filial = .Fields("CD_FILIAL").Value
                End If
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                    txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                    lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                    EstoqueTercerios.Cd_Entidade = .Fields("CD_ENTIDADE").Value
                    EstoqueTercerios.Ds_Entidade = .Fields("DS_ENTIDADE").Value
                End If
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then
                    txt_DtEmissao.Text = .Fields("DT_LANCAMENTO").Value
                    EstoqueTercerios.Dt_Lancamento = .Fields("DT_LANCAMENTO").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    EstoqueTercerios.Dt_Cadastro = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    EstoqueTercerios.Dt_Atualizacao = .Fields("DT_ATUALIZACAO").Value
                End If
                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                    EstoqueTercerios.Ds_Obs = .Fields("DS_OBS").Value
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    EstoqueTercerios.Cd_UsuarioAt = .Fields("CD_USUARIO").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    EstoqueTercerios.Cd_UsuarioAt = .Fields("CD_USUARIOAT").Value
                End If
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then
                    lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                End If
                Call Loading_Principal(False)
            End With
            ' Unless the form was opened from another register, the focused control's text is kept
            ' in txt_DescCampo; the lookup Validating handlers exit when their text equals it, so
            ' leaving the focused field right after a load does not run another lookup or reload.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If
            'LIBERA PARA EDIÇÃO
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's New action: it stops when btn_Novo is disabled and offers to save
    ''' when a record is being entered or edited. Comando 2, used after a delete, skips those checks
    ''' and closes TbApuracao_Estoque so the next Gravar inserts into a freshly opened recordset.
    ''' Every value then resets the screen through Type_Cast and mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbApuracao_Estoque.State = 1 Then TbApuracao_Estoque.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closes and drops the permission recordset, then hands the form to Libera_Form; no handler
    ''' may read TbPermissoes after this.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher: each toolbar button sends its shortcut key, so every action arrives
    ''' here; each branch runs only without Shift and leaves through Exit Sub after its action.
    ''' Handled is set to False, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            ' Before the search opens, a user with alter permission who is entering or editing a
            ' record that Verifica_Localizar accepts for lbl_Cod is asked to save, with No as
            ' default; declining clears the error icons. Any icon still set cancels the search,
            ' and afterwards Localizar loads whatever Codigo_Pesquisado holds.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS", "CD_LANCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqApuracao_Estoque_Terceiros, Me.Name, False, False)
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focusing the code box first lets the field that had focus validate before
                ' Cancelar reloads or resets the record.
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Table details are shown for both the base table and the SEL_ view the form reads
                ' from.
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS", "SEL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives each key press that reaches the form; the notes box suppresses Enter in
    ''' its own KeyDown so that key can trigger a save instead.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the New shortcut named by Busca_Descricao_Tecla instead of calling Novo, so a click
    ''' passes through the same KeyDown checks as the keyboard; the other toolbar buttons below
    ''' follow the same pattern.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set to this form before the search shortcut is sent, so it no longer reads
    ''' CHAMOU_CADASTRO and Localizar's txt_DescCampo step stays active.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Covers the case where frm_Nome, rather than frm_Chamou, marks a call from another register:
    ''' a pending Codigo_Pesquisado above zero is loaded once the form is visible. Localizar clears
    ''' that code, so a record already loaded during Load is not loaded a second time here.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the permission row must be loaded before Novo(0) reaches Controla_Botoes, and
    ''' the recordset's connection and client cursor must be set before Gravar or Localizar open it.
    ''' When opened from another register with a code in Codigo_Pesquisado, that record replaces the
    ''' blank form.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The tab order manager is created before the Try, so an error in its constructor is not
        ' passed to Trata_Erros.
        Dim tos As New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            tos.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Call Configura_Campos(Me)
            TbApuracao_Estoque.ActiveConnection = CnBanco
            TbApuracao_Estoque.CursorLocation = CursorLocationEnum.adUseClient
            Call Novo(0)

            Select Case frm_Chamou
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter permission are asked; when entry or editing is active (btn_Editar
    ''' disabled), Cancel keeps the form open, Yes saves, and No clears the error icons and disposes
    ''' the form when the MDI parent is closing. Afterwards any error icon left, for example from a
    ''' save that failed validation, cancels the close.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason() = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Modelo.", 0)
    End Sub

    ''' <summary>
    ''' Each typed character goes through Numeros as its character code and is replaced by the code
    ''' it returns, so this box keeps only what that filter lets through.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' The code box works only as a search: a code found in the table is loaded through Localizar,
    ''' while an unknown code shows a message, empties the box and starts a new record through
    ''' Novo(0). Text equal to txt_DescCampo is skipped, so leaving the box right after a load does
    ''' not reload it; non-numeric text does nothing.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbBusca_Codigo As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                Dim S As String
                With TbBusca_Codigo
                    .ActiveConnection = CnBanco
                    ' The client-side cursor gives an exact RecordCount, which the found or
                    ' not-found test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    S = "SELECT CD_LANCAMENTO " & _
                            " FROM DBO.TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS " & _
                            " WHERE (CD_LANCAMENTO  = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca_Codigo, S)
                    S = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & _
                        "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If
                        ' The box is emptied before Novo(0) so the rejected code is not left
                        ' behind for the next validation.
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The lookup key Cd_Campo_Pesq opens the same search as the button next to the field; branch
    ''' and entity do the same.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks the company code up in TBL_EMPRESAS: an unknown code sets an error icon and cancels,
    ''' keeping focus in the box, while a match fills lbl_Empresa and clears the icon. Non-numeric
    ''' or empty text clears the label and icon without cancelling. Controla_Botoes(1) also calls
    ''' this directly, where the cancel flag is ignored.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                System.Windows.Forms.Application.DoEvents()
                Dim TbCodigo As New Recordset, S As String
                With TbCodigo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    S = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS " & _
                            "WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCodigo, S)
                    S = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome marks this form as the caller before the company search opens with the context name
    ''' frm_Empresa.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty or non-numeric text sets the required icon without cancelling, so focus may move on
    ''' but Gravar will refuse to save. A numeric code is checked in TBL_EMPRESAS_FILIAIS against
    ''' the session's Codigo_Empresa, not txt_Empresa; example: with company 1 and branch 3 a row
    ''' needs CD_FILIAL 3 and CD_EMPRESA 1, otherwise an icon is set and the box cancels. Unlike the
    ''' other lookups it has no txt_DescCampo shortcut, so it queries on every validation.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    System.Windows.Forms.Application.DoEvents()
                    Dim TbCodigo As New Recordset, S As String
                    With TbCodigo
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        S = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                                "WHERE CD_FILIAL = " & txt_Filial.Text & _
                                " AND CD_EMPRESA = " & Codigo_Empresa
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCodigo, S)
                        S = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                Else
                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the entity register through Get_Tela_Padrao(0) with this form recorded in frm_Chamou
    ''' and frm_Nome set to CHAMOU_CADASTRO; a numeric entity code is left in Codigo_Pesquisado for
    ''' the called screen.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Entidade.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Entidade.Text) Then
            Codigo_Pesquisado = txt_Entidade.Text
        End If
        Call Get_Tela_Padrao(0)
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try
            Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try
            Call SemFocus(Me, txt_Entidade, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The entity box filters keys through NumerosP rather than the Numeros filter the other
        ' code boxes use.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the company box, against TBL_ENTIDADES: an unknown code sets an icon
    ''' and cancels, a match fills lbl_Entidade, and non-numeric text clears the label and icon.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents()
                Dim TbCodigo As New Recordset, S As String
                With TbCodigo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    S = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " & _
                            "WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCodigo, S)
                    S = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Try
            Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Try
            Call SemFocus(Me, txt_DtEmissao, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty text sets the required icon without cancelling; other text goes to Format_Data with
    ''' the box itself, and a False result cancels so focus stays in the date field.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' Text made only of spaces skips Format_Data and passes here, leaving the IsDate
                ' check in Gravar to reject it.
                If Trim(txt_DtEmissao.Text) <> "" Then
                    If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Ctrl combinations pass through untouched. Enter is suppressed and acts as save: a new record
    ''' is saved and the handler stops if no code came back, while a loaded record being edited with
    ''' alter permission is saved after a prompt. When Salvar ends disabled, as mode 4 leaves it,
    ''' the user is offered the items screen.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                    End If
                End If
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-log search only for a record with a numeric code, with frm_Nome recording
    ''' this form as the caller.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' The item lines depend on a saved header: a new record is saved first and the detail screen
    ''' is not opened if no code came back, while a record being edited by a user with alter
    ''' permission gets a save prompt. The items form is then opened through Centra_Detalhamento
    ''' with the argument 3.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Itens.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If
            Call Centra_Detalhamento(frm_Apuracao_Estoque_Terceiros_Itens, 3)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
