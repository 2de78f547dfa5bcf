' Maintains one company's records in TBL_CONTABIL_PLANO_CONTAS_GERENCIAL. Toolbar buttons and
' hotkeys both reach KeyDown, which sends them to Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar and Relatorio. Load reads the user's permission row into TbPermissoes, binds
' TbPlanoContas to CnBanco and takes a BancoContexto from the Ninject kernel, then starts a new
' entry. Localizar fills the screen from SEL_CONTABIL_PLANO_CONTAS_GERENCIAL and switches to
' browse state, where a screen snapshot is compared and logged. Gravar writes through
' TbPlanoContas and reloads the record. Each field's Validating handler looks up related codes and
' sets or clears ErrorProvider marks, and saving, searching and closing are blocked while marks
' remain.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios

Public Class frm_Plano_Contas_Gerencial

    ''' <summary>
    ''' Shared recordset for the record on screen. Localizar closes it and reopens it on the found
    ''' row. Gravar writes through it and opens it on its own only when it is closed. Novo(2) and
    ''' FormClosed close it, so a later save cannot reach the row that was loaded before.
    ''' </summary>
    Dim TbPlanoContas As New ADODB.Recordset
    ''' <summary>
    ''' Holds the user's permission row for this form, filled at Load by Get_Permissao_Usuario.
    ''' Controla_Botoes, KeyDown and FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so
    ''' it must be open and on a row before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Name of the form that opened this one, set in Shown only when frm_Nome is "CHAMOU_CADASTRO".
    ''' After a save Gravar copies the saved code into that caller's field, and it handles only
    ''' frm_Compras_Ordem_Compra_Itens.
    ''' </summary>
    Dim frm_Detalhamento As String
    ''' <summary>
    ''' Screen snapshot taken when a record reaches browse state. Controla_Botoes(1) shrinks it back
    ''' to one element, and Controla_Botoes(4) refills it.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    ''' <summary>
    ''' Snapshot from the previous browse state. Changes are logged only when it has more than one
    ''' element, so a record's first load after Novo logs nothing. For example, after Novo it has
    ''' length 1; loading record A only stores the snapshot; saving A reloads it, and that time the
    ''' old and new snapshots are compared and logged.
    ''' </summary>
    Dim Vetor_Dados_Anterior() As String = New String(0) {}
    ''' <summary>
    ''' Taken from the IoC kernel at Load. Its only use is Excluir's check for cost breakdown rows
    ''' that reference the account.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' Looks up the permission row for this form name and the current user code in
    ''' SEL_PESQUISA_PERMISSOES_USUARIOS and adds " - SOMENTE LEITURA" to the title when the
    ''' include, delete and alter flags are all False. Load calls Get_Permissao_Usuario, not this
    ''' function.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' The client cursor location is set before the open, because it cannot be changed on
            ' an open recordset.
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" &
                                " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' ADO raises an error when Fields is read with no current row, so a missing permission
            ' row ends up in Trata_Erros.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Loads toolbar images from frm_Principal.img_Menus by fixed position: 0 to 9 in toolbar order
    ''' and 96 for change history. If an index is out of range, the exception goes to Trata_Erros
    ''' and the buttons after it get no image.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Sets up the screen for a state: Comando 1 for a new entry, 3 for editing and 4 for browsing
    ''' a loaded record. Any other value only reapplies Controla_Tipo_Conta. A user with none of the
    ''' three permissions gets fields locked (Habilita_Campo 2) and the edit buttons off, whatever
    ''' Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1  'Novo
                        ' Fields unlock (Habilita_Campo 1) and Salvar and Excluir turn on only
                        ' with include permission. Otherwise the new entry stays locked.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element keeps the next
                        ' Controla_Botoes(4) from logging a comparison against the record that was
                        ' on screen before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' New records start with index 1 in both combos. Gravar stores
                        ' SelectedIndex directly, so these become the stored flag values unless
                        ' the user changes them.
                        cmb_Contabilizar.SelectedIndex = 1
                        cmb_Ativa.SelectedIndex = 1

                        ' Proposes the next code for the current company. Gravar and
                        ' Busca_Codigo_Conta refill it if the text is not numeric.
                        txt_Codigo.Text = Busca_MaxItem("CD_CONTA_GERENCIAL", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "(CD_EMPRESA  = " & Codigo_Empresa & ")")

                        ' Clears error marks left by the previous record so they do not block the
                        ' first save of the new one.
                        frm_Principal.ErrorProvider.Clear()

                    ' Editing needs X_ALTERAR. Without it no control changes, so the form stays in
                    ' browse state.
                    Case 3  'Editar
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

                    ' Browse state after a load: fields are locked, Novo and Editar follow
                    ' permissions, and Salvar, Excluir and Cancelar are off. Excluir is off here,
                    ' so deleting needs Editar first.
                    Case 4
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

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Snapshot of the values just loaded. It is compared with the previous
                        ' snapshot and then becomes the previous one for the next reload.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' Runs for every Comando so the financial group's enabled state follows cmb_Tipo after
            ' each state change.
            Call Controla_Tipo_Conta(cmb_Tipo.SelectedIndex)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the global Ds_Formula_Relatorio to a selection on the current company's code in
    ''' SEL_CONTABIL_PLANO_CONTAS_GERENCIAL, then opens the rel_Plano_Contas_Gerencial.lay layout
    ''' with its titles. The print settings form is opened first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_EMPRESA} = " & Codigo_Empresa

            Call Centra_Relatorio("rel_Plano_Contas_Gerencial.lay", "PLANO DE CONTAS GERENCIAL.", "Relatório de Plano de Contas Gerencial", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The check on btn_Editar.Enabled keeps the hotkey from entering edit state when browse state
    ''' or permissions have turned the button off.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a numeric code, the record is reloaded from the database, which drops unsaved changes.
    ''' Otherwise the form returns to a blank new entry. If the numeric code is not stored yet,
    ''' Localizar finds no row and leaves the screen as it is.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) = True Then
                ' Codigo_Pesquisado is the global Localizar reads. Localizar sets it back to 0
                ' once it has used it.
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a numeric code, it asks for confirmation, refuses when cost breakdown rows reference
    ''' the account, and then deletes by code and company. With a non-numeric code it only asks
    ''' whether to drop the entry. Both paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Carteira : " & txt_Descricao.Text & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Loading_Inicia(False)


                    ' Any CustosDesdobrados row with this account code blocks the deletion.
                    ' Loading_Fim is called before the message so the loading indicator does not
                    ' stay up.
                    If _contexto.BuscarTodosRegistros(Of CustosDesdobrados)(Function(x) x.CodigoContaGerencial = txt_Codigo.Text).FirstOrDefault() IsNot Nothing Then

                        Call Loading_Fim(False)
                        MsgBox("Não foi possível realizar a exclusão! Existem lançamentos de desdobramento de custos vinculados a essa conta gerencial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Both code and company are in the filter, so only the current company's row
                    ' is removed. CLng throws for codes outside the Long range, which sends the
                    ' error to Trata_Erros.
                    Deleta_Dados("TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "(CD_CONTA_GERENCIAL = " & CLng(txt_Codigo.Text) & ")" &
                                                                        " AND (CD_EMPRESA = " & Codigo_Empresa & ")")

                Else
                    ' Answering No leaves the record and the form state unchanged.
                    Exit Sub
                End If
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbPlanoContas and resets the screen without the save prompt that
            ' Novo(0) shows.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then inserts or updates one row and reloads it. Validation failures leave Salvar
    ''' enabled, and Novo uses that to tell that the save did not happen.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The queued Tab moves focus off the field being edited so its Validating handler
            ' runs. The DoEvents below lets that keystroke be processed before the ErrorProvider
            ' check.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A blank or non-numeric code is replaced by the next company code, so a new entry can
            ' be saved without typing one.
            If IsNumeric(txt_Codigo.Text) = False Then
                txt_Codigo.Text = Busca_MaxItem("CD_CONTA_GERENCIAL", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "(CD_EMPRESA  = " & Codigo_Empresa & ")")
            End If

            If Trim(txt_Descricao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Classificacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops when any control still has an error mark, including marks left by lookup
            ' fields, and puts focus on the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbPlanoContas
                ' When no record was loaded, the table is opened with a filter on code 0 so the
                ' recordset has the columns for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE (CD_CONTA_GERENCIAL = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty
                End If

                ' If the code is not stored for the company, a new row is appended and CD_USUARIO
                ' records the creator. Otherwise the assignments below overwrite the current row
                ' of TbPlanoContas, which is the row Localizar loaded. The code on screen must
                ' therefore match that row.
                If Verifica_Existe(txt_Codigo.Text, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL", Codigo_Empresa) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CONTA_GERENCIAL").Value = txt_Codigo.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("DS_CONTA_GERENCIAL").Value = txt_Descricao.Text
                .Fields("DS_CLASSIFICACAO").Value = txt_Classificacao.Text
                ' Combo positions are stored as the flag values, and Localizar turns them back
                ' into SelectedIndex. The combos' item order must match the stored values.
                .Fields("X_CONTABILIZAR").Value = cmb_Contabilizar.SelectedIndex
                .Fields("X_TIPO").Value = cmb_Tipo.SelectedIndex
                .Fields("X_ATIVO").Value = cmb_Ativa.SelectedIndex

                ' Optional codes are stored only when numeric. Empty or other text stores NULL,
                ' for example an empty Historico field gives CD_HISTORICO = NULL.
                If IsNumeric(txt_Conta_CTB.Text) = True Then
                    .Fields("CD_CONTA_CTB").Value = txt_Conta_CTB.Text
                Else
                    .Fields("CD_CONTA_CTB").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico.Text) = True Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Centro_Custo.Text) = True Then
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                End If

                ' CObj gives both branches of If() the type Object, so the ternary can return
                ' either the text or DBNull.
                .Fields("CD_CONTA_CTB_CREDITO").Value = If(IsNumeric(txt_Cta_Ctb_Credito.Text), txt_Cta_Ctb_Credito.Text, CObj(DBNull.Value))

                .Fields("CD_CONTA_CTB_DEBITO").Value = If(IsNumeric(txt_Cta_Ctb_Debito.Text), txt_Cta_Ctb_Debito.Text, CObj(DBNull.Value))

                ' The time stamp comes from the server rather than the workstation clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Sends the saved code back to the calling form so it can use the account at once.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Compras_Ordem_Compra_Itens"
                        frm_Compras_Ordem_Compra_Itens.txt_Conta_Gerencial.Text = txt_Codigo.Text
                End Select
            End If

            ' The reload fills the description and login labels from the view and calls
            ' Controla_Botoes(4), which switches to browse state and logs the changes.
            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. A pending AddNew or edit is cancelled only when the
            ' recordset is open and on a row, so the next Gravar does not inherit half-written
            ' fields.
            If TbPlanoContas.State = 1 AndAlso Not TbPlanoContas.BOF AndAlso Not TbPlanoContas.EOF Then TbPlanoContas.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado for the current company. A value of 0
    ''' means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbPlanoContas
                ' ADO raises an error when Open is called on an open recordset, so any previous
                ' record is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Dim Sql As String = "SELECT * FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL" &
                                    " WHERE (CD_CONTA_GERENCIAL = " & Codigo_Pesquisado & ")" &
                                    " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Reset at once so a later call cannot reload a stale code.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' When no row is found, a code is proposed only if the field is not numeric. The
                ' method returns without Controla_Botoes(4), so buttons and snapshots keep their
                ' current state.
                If .RecordCount <= 0 Then

                    Call Busca_Codigo_Conta()
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    ' Each value is copied only when present. A NULL column leaves the control as
                    ' Type_Cast left it.
                    If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) = True Then
                        txt_Codigo.Text = .Fields("CD_CONTA_GERENCIAL").Value
                    End If
                    If IsNumeric(.Fields("CD_CONTA_CTB").Value) = True Then
                        txt_Conta_CTB.Text = .Fields("CD_CONTA_CTB").Value
                    End If
                    If IsNumeric(.Fields("CD_HISTORICO").Value) = True Then
                        txt_Historico.Text = .Fields("CD_HISTORICO").Value
                    End If
                    If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) = True Then
                        txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                    End If
                    If IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) = False Then
                        txt_Descricao.Text = .Fields("DS_CONTA_GERENCIAL").Value
                    End If
                    If IsDBNull(.Fields("DS_CLASSIFICACAO").Value) = False Then
                        txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                    End If
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    ' Flags become combo positions. For example, X_TIPO 1 selects index 1, and the
                    ' SelectedIndexChanged handler then disables the financial group.
                    cmb_Tipo.SelectedIndex = Convert.ToInt32(.Fields("X_TIPO").Value)
                    cmb_Contabilizar.SelectedIndex = Convert.ToInt32(.Fields("X_CONTABILIZAR").Value)
                    cmb_Ativa.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                    ' The credit and debit codes and their descriptions are loaded only in this
                    ' branch, and a NULL is shown as empty text.
                    If Not .Fields("X_TIPO").Value Then

                        txt_Cta_Ctb_Credito.Text = If(IsDBNull(.Fields("CD_CONTA_CTB_CREDITO").Value), "", CObj(.Fields("CD_CONTA_CTB_CREDITO").Value))
                        lbl_Cta_Ctb_Credito.Text = If(IsDBNull(.Fields("DS_CONTA_CTB_CREDITO").Value), "", CObj(.Fields("DS_CONTA_CTB_CREDITO").Value))

                        txt_Cta_Ctb_Debito.Text = If(IsDBNull(.Fields("CD_CONTA_CTB_DEBITO").Value), "", CObj(.Fields("CD_CONTA_CTB_DEBITO").Value))
                        lbl_Cta_Ctb_Debito.Text = If(IsDBNull(.Fields("DS_CONTA_CTB_DEBITO").Value), "", CObj(.Fields("DS_CONTA_CTB_DEBITO").Value))

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' Login names and descriptions come from the view's joined columns, not from
                    ' the base table.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If IsDBNull(.Fields("DS_CONTA_CTB").Value) = False Then
                        lbl_Conta_CTB.Text = .Fields("DS_CONTA_CTB").Value
                    End If

                    If IsDBNull(.Fields("DS_HISTORICO").Value) = False Then
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                    End If

                    If IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) = False Then
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                    End If
                End If
            End With

            ' Validating handlers exit when the text equals txt_DescCampo. Storing the focused
            ' control's text keeps that control from running its lookup again on the record just
            ' loaded.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Switches to browse state and takes the snapshot used for change logging.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's request for a new entry: it is guarded by btn_Novo and offers to
    ''' save an entry in progress. Comando 2 follows a cancel or delete and closes TbPlanoContas.
    ''' Both then clear the screen and enter new-entry state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then '0 = Novo
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' Editar is off only in entry or edit state, so only those states get the save
                ' prompt.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful save reloads the record into browse state, which turns
                        ' Salvar off. If Salvar is still on, the save stopped, so the user stays
                        ' on the entry.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' After closing, the next Gravar opens its own recordset and cannot overwrite the row
            ' that was on screen before.
            If Comando = 2 And TbPlanoContas.State = ADODB.ObjectStateEnum.adStateOpen Then '2 = Cancelar
                TbPlanoContas.Close()
            End If

            ' The order matters: clear, then set new-entry state (which fills the proposed code),
            ' then apply Configura_Campos.
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            Call Configura_Campos(Me)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets and drops the references before Libera_Form, so no cursor stays open
    ''' against CnBanco.
    ''' </summary>
    Private Sub frm_Plano_Contas_Gerencial_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbPlanoContas.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPlanoContas.Close()
            End If

            TbPlanoContas = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level hotkeys, with Shift not pressed. Toolbar buttons send these same keys, so each
    ''' action and its guard run along one path.
    ''' </summary>
    Private Sub frm_Plano_Contas_Gerencial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)

                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, a user with alter permission who is in entry or edit state is
                ' offered a save when Verifica_Localizar reports a code to keep. Declining clears
                ' the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Remaining error marks stop the search, so invalid input is not left behind
                ' unnoticed.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome tells the search form which form called it. Localizar then loads
                ' whatever code is in Codigo_Pesquisado, and does nothing when it is 0.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, Me.Name, False, False)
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

                ' Focus goes to the code field before Cancelar so the field being edited runs its
                ' Validating handler first.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "SEL_CONTABIL_PLANO_CONTAS_GERENCIAL")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press passes through Enter_Tab with the form and the event.
    ''' </summary>
    Private Sub frm_Plano_Contas_Gerencial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Descricao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Descricao.GotFocus
        Try
            Call ComFocus(Me, txt_Descricao, "Nome da Carteira.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Descricao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Descricao.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Descricao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Descricao.LostFocus
        Try
            Call SemFocus(Me, txt_Descricao, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped when the text is unchanged from txt_DescCampo. Otherwise the required-field error is
    ''' set for blank text and cleared with an empty message.
    ''' </summary>
    Private Sub txt_Descricao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Descricao.Validating
        Try
            If txt_Descricao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Descricao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The buttons only send their hotkey, so KeyDown and the action's own enabled check decide
    ''' whether anything happens.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the hotkey is sent, so the search started by KeyDown can
            ' see which form called it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to txt_Classificacao through its Handles clause, despite the Abreviacao name, as are
    ''' the matching KeyPress, LostFocus and Validating handlers.
    ''' </summary>
    Private Sub txt_Abreviacao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Classificacao.GotFocus
        Try
            Call ComFocus(Me, txt_Classificacao, "Abreviação da Carteira.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Abreviacao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    ''' <summary>
    ''' When another registration form opened this one, the caller's name is kept for Gravar and the
    ''' requested code is loaded if one was given.
    ''' </summary>
    Private Sub frm_Plano_Contas_Gerencial_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Abreviacao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Classificacao.LostFocus
        Try
            Call SemFocus(Me, txt_Classificacao, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes, and TbPlanoContas must be bound to CnBanco before Localizar or Gravar open it
    ''' without a connection argument.
    ''' </summary>
    Private Sub frm_Plano_Contas_Gerencial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oManager As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            Dim tscheme As nMivorio.TabOrder.TabOrderManager.TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            ' AcrossFirst is the scheme passed to the tab order manager built for this form.
            oManager.SetTabOrder(tscheme)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbPlanoContas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Resolves the context from the Ninject kernel. Excluir relies on it when checking for
            ' references.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)()

            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter permission are asked about unsaved data, and only in entry or edit
    ''' state. Cancel keeps the form open, Yes saves, and No clears the marks and disposes the form
    ''' when the MDI parent is closing. At the end, any remaining error mark cancels the close, so a
    ''' save that failed validation keeps the form open.
    ''' </summary>
    Private Sub frm_Plano_Contas_Gerencial_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the description field: skipped when unchanged, an error for blank text, cleared
    ''' otherwise.
    ''' </summary>
    Private Sub txt_Abreviacao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            If txt_Classificacao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Classificacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Descrição da Abreviação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the company's highest code plus one, but only when the code field is not numeric.
    ''' ISNULL turns an empty table into 0, so the first code is 1. For example, a highest code of
    ''' 41 gives 42.
    ''' </summary>
    Private Sub Busca_Codigo_Conta()
        Try
            If IsNumeric(txt_Codigo.Text) = False Then
                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Conta"
                    Application.DoEvents()

                    Sql = "SELECT  ISNULL(MAX(CD_CONTA_GERENCIAL), 0) AS CD_CONTA_GERENCIAL" &
                          " FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL" &
                          " WHERE (CD_EMPRESA  = " & Codigo_Empresa & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    txt_Codigo.Text = .Fields("CD_CONTA_GERENCIAL").Value + 1

                    .Close()
                    Rst = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The text and mode passed to ComFocus are what the focus helper gets for this field.
    ''' </summary>
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.GotFocus

        Try
            Call ComFocus(Me, txt_Codigo, "Código da Conta.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The typed character goes through Numeros by character code, and the result becomes the
        ' new character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.LostFocus
        Try
            Call SemFocus(Me, txt_Codigo, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code that exists for the company loads that record and replaces the screen. A code
    ''' not found leaves the typed value as the code of a new entry.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) = True Then
                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL" &
                          " WHERE (CD_CONTA_GERENCIAL = " & CLng(txt_Codigo.Text) & ")" &
                          " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' The code is passed through the global to Localizar, which resets it to
                        ' 0.
                        Codigo_Pesquisado = .Fields("CD_CONTA_GERENCIAL").Value
                        Call Localizar()
                    End If

                    .Close()
                    Rst = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Conta_CTB_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Conta_CTB.GotFocus
        Call ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Conta_CTB.LostFocus
        Call SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            ' The search key opens the same lookup as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_CTB_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The account must exist for the company with X_TIPO = 0. A missing account sets the error and
    ''' sets e.Cancel, so focus stays in the field. Non-numeric text counts as no account, so the
    ''' label and the error are cleared.
    ''' </summary>
    Private Sub txt_Conta_CTB_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try
            If txt_Conta_CTB.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_CTB.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim cnsult As New ADODB.Recordset
                Dim Sql As String

                With cnsult
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & CLng(txt_Conta_CTB.Text) & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, cnsult, Sql)

                Sql = String.Empty

                If cnsult.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_CTB.Text = cnsult.Fields("DS_CONTA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If

                cnsult.Close()
                cnsult = Nothing
            Else
                lbl_Conta_CTB.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome identifies the caller to the chart-of-accounts search form.
    ''' </summary>
    Private Sub btn_Conta_CTB_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty field is flagged even when unchanged, because this check comes before the
    ''' txt_DescCampo comparison. It does not set e.Cancel, so focus can still leave the field while
    ''' the error mark stays.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Historico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim cnsult As New ADODB.Recordset
                Dim Sql As String

                With cnsult
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only active histories are accepted, and unlike the account lookups this query
                ' does not filter by company.
                Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & CLng(txt_Historico.Text) & " AND X_ATIVO = 1"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, cnsult, Sql)

                Sql = String.Empty

                If cnsult.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico.Text = cnsult.Fields("DS_HISTORICO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If

                cnsult.Close()
                cnsult = Nothing
            Else
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        ' The "_Historicos" suffix tells the shared search form which field of this form it is
        ' filling.
        frm_Nome = Me.Name & "_Historicos"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
    End Sub


    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is opened only for a numeric code.
        If IsNumeric(txt_Codigo.Text) = True Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub


    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A centre must exist for the company and must not be synthetic. A missing code sets the error
    ''' and holds focus.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim Cmd As New ADODB.Recordset
                Dim Sql As String

                With Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CENTRO_CUSTO, X_TIPO_CONTA" &
                      " FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS" &
                      " WHERE CD_CENTRO_CUSTO = " & CLng(txt_Centro_Custo.Text) &
                      " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Cmd, Sql)

                Sql = String.Empty

                If Cmd.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' A synthetic centre ("S") is rejected: the field and label are cleared and
                    ' the method returns without e.Cancel, so focus moves on with the field empty.
                    If Cmd.Fields("X_TIPO_CONTA").Value = "S" Then
                        MsgBox("Não é Possível Selecionar Centro do Tipo Sintético!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        lbl_Centro_Custo.Text = ""
                        txt_Centro_Custo.Text = ""
                        Cmd.Close()
                        Cmd = Nothing
                        Exit Sub
                    Else
                        lbl_Centro_Custo.Text = Cmd.Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                Cmd.Close()
                Cmd = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "CONTA CONTABIL DEBITO"

    Private Sub txt_Cta_Ctb_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Cta_Ctb_Debito.GotFocus
        Call ComFocus(Me, txt_Cta_Ctb_Debito, "Código da Conta Contábil de Débito.", 1)
    End Sub

    Private Sub txt_Cta_Ctb_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Cta_Ctb_Debito.LostFocus
        Call SemFocus(Me, txt_Cta_Ctb_Debito, 1)
    End Sub

    Private Sub txt_Cta_Ctb_Debito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cta_Ctb_Debito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cta_Ctb_Debito_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cta_Ctb_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cta_Ctb_Debito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same as the credit lookup, except that the debit account must also have NR_NATUREZA = 'D'.
    ''' </summary>
    Private Sub txt_Cta_Ctb_Debito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cta_Ctb_Debito.Validating
        Try
            If txt_Cta_Ctb_Debito.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Cta_Ctb_Debito.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil de Débito."
                Application.DoEvents()

                Dim Cnsult As New ADODB.Recordset
                Dim Sql As String

                With Cnsult
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS" &
                      " WHERE CD_CONTA = " & CLng(txt_Cta_Ctb_Debito.Text) &
                      " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (NR_NATUREZA = 'D')"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Cnsult, Sql)

                Sql = String.Empty

                If Cnsult.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Ctb_Debito, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Cta_Ctb_Debito.Text = Cnsult.Fields("DS_CONTA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Ctb_Debito, "", ErrorIconAlignment.MiddleLeft)
                End If

                Cnsult.Close()
                Cnsult = Nothing
            Else
                lbl_Cta_Ctb_Debito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Ctb_Debito, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cta_Ctb_Debito_Click(sender As Object, e As EventArgs) Handles btn_Cta_Ctb_Debito.Click
        Try
            ' The "_Debito" suffix lets the shared search form tell this lookup apart from the
            ' credit one.
            frm_Nome = Me.Name & "_Debito"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, frm_Nome, False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "CONTA CONTABIL CREDITO"

    Private Sub txt_Cta_Ctb_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Cta_Ctb_Credito.GotFocus
        Call ComFocus(Me, txt_Cta_Ctb_Credito, "Código da Conta Contábil de Crédito.", 1)
    End Sub

    Private Sub txt_Cta_Ctb_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Cta_Ctb_Credito.LostFocus
        Call SemFocus(Me, txt_Cta_Ctb_Credito, 1)
    End Sub

    Private Sub txt_Cta_Ctb_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cta_Ctb_Credito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cta_Ctb_Credito_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cta_Ctb_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cta_Ctb_Credito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The credit account must exist for the company with X_TIPO = 0. There is no nature filter
    ''' here, unlike the debit lookup.
    ''' </summary>
    Private Sub txt_Cta_Ctb_Credito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cta_Ctb_Credito.Validating
        Try
            If txt_Cta_Ctb_Credito.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Cta_Ctb_Credito.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil de Crédito."
                Application.DoEvents()

                Dim Cnsult As New ADODB.Recordset
                Dim Sql As String

                With Cnsult
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS" &
                      " WHERE CD_CONTA = " & CLng(txt_Cta_Ctb_Credito.Text) &
                      " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0)"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Cnsult, Sql)

                Sql = String.Empty

                If Cnsult.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Ctb_Credito, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Cta_Ctb_Credito.Text = Cnsult.Fields("DS_CONTA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Ctb_Credito, "", ErrorIconAlignment.MiddleLeft)
                End If

                Cnsult.Close()
                Cnsult = Nothing
            Else
                lbl_Cta_Ctb_Credito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cta_Ctb_Credito, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cta_Ctb_Credito_Click(sender As Object, e As EventArgs) Handles btn_Cta_Ctb_Credito.Click
        Try
            ' The "_Credito" suffix lets the shared search form tell this lookup apart from the
            ' debit one.
            frm_Nome = Me.Name & "_Credito"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, frm_Nome, False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Type index 1 disables grb_Lancamentos_Financeiros. Any other value, including -1 when
    ''' nothing is selected, enables it.
    ''' </summary>
    Private Sub Controla_Tipo_Conta(ByVal Tipo As Integer)
        Try

            Select Case Tipo
                Case 1
                    grb_Lancamentos_Financeiros.Enabled = False
                Case Else
                    grb_Lancamentos_Financeiros.Enabled = True
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the rule on every selection change, including changes made by code in Localizar.
    ''' </summary>
    Private Sub cmb_Tipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Tipo.SelectedIndexChanged
        Try
            Call Controla_Tipo_Conta(cmb_Tipo.SelectedIndex)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
