' Maintains the list of carteira codes authorized for one material. The material's code and name
' are copied from frm_Materiais. A grid lists the material's rows, and an edit panel holds a
' single row. Toolbar clicks only queue the configured shortcut key, and the form's KeyDown
' handler sends that key to Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. Gravar writes
' through TbEntidades_Dependentes, then Localizar reloads the row by the id in the shared
' Codigo_Pesquisado, and Controla_Botoes(4) returns the form to browse mode. The TbPermissoes row,
' loaded on Load, decides which fields and buttons are enabled in every mode.
Imports ADODB
Imports System.Windows.Forms
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

''' <summary>
''' Most handlers and actions wrap their body in Try and pass the exception message plus the method
''' name to Trata_Erros, so a failure is reported and the form stays open.
''' </summary>
Public Class frm_Materiais_Carteiras_Autorizada
    ''' <summary>
    ''' Holds the single row being edited. Localizar reopens it on one CD_ID, and Gravar writes
    ''' through it. When it is closed, Gravar first opens it empty so AddNew has the field layout to
    ''' work with.
    ''' </summary>
    Dim TbEntidades_Dependentes As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TbEntidades As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Permission row for this form and user, filled on Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags are read by Controla_Botoes, Relatorio and FormClosing, so it must be open
    ''' before any of them runs.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Grid row index remembered from a double-click so Carrega_Grid_Itens can reselect it after a
    ''' reload. Excluir lowers it by one because the deleted row disappears. A value of zero or less
    ''' skips reselection.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Takes the filial's configured value, or 2 when the stored value is not numeric; it stays 0
    ''' when no filial row matches.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' A length of one, as set by ReDim (0), means no earlier snapshot exists; Controla_Botoes(4)
    ''' then skips Grava_Vetor_Dados_Tela and only stores the baseline.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Read on Load from TBL_CONFIGURACOES_PADRAO_SISTEMA with False as the default. When True,
    ''' txt_Carteira_Validating uses the query built by ValidarFiliaisCarteira instead of the plain
    ''' active-carteira query.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Opens the permission row for this form name and user. If include, delete and alter are all
    ''' false, it appends " - SOMENTE LEITURA" to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query below holds the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' The filter is built from Me.Name and Codigo_Usuario, so the row found depends on
                ' the form name matching DS_NOMEFORM exactly.
                .CursorLocation = CursorLocationEnum.adUseClientBatch : Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)

                SQL = String.Empty

                'Somente leitura
                If (.Fields("X_INCLUIR").Value = False) And (.Fields("X_EXCLUIR").Value = False) And (.Fields("X_ALTERAR").Value = False) Then
                    'Somente Leitura
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons are picked by fixed positions in the main form's shared image list, so reordering that
    ''' list changes these icons. An index past the end raises, and every button after it keeps no
    ''' icon.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Carrega os ícones com as imagens
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Switches the form between modes. Command 1 prepares a new record, 3 opens the loaded record
    ''' for editing, and 4 returns to browse after cancel, save or find. Any other value only
    ''' updates the status text. When the user may neither include, delete nor alter, fields are
    ''' locked and the editing buttons disabled whatever the command, and no snapshot is taken.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'Habilita somente bloqueio
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' Habilita_Campo gets 1 wherever editing is allowed in this method and 2 wherever
                ' it is not.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        'Botões
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' With both snapshots back to length one, the Controla_Botoes(4) that
                        ' follows the first save of this record only stores a baseline and passes
                        ' nothing to Grava_Vetor_Dados_Tela.
                        ReDim Me.Vetor_Dados_Atual(0)
                        ReDim Me.Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Carteira.Enabled Then txt_Carteira.Focus()

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without alter permission nothing changes here, so Alterar leaves the form in
                    ' browse mode.
                    Case 3 'Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            'Campos
                            Call Habilita_Campo(1, Me)
                            'Botões
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'Cancelar, Salvar, Localizar
                        Call Habilita_Campo(2, Me)
                        'Botões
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

                        ' Example: after a record is loaded, snapshot A becomes the baseline.
                        ' After the user edits and saves, Localizar comes back here with snapshot
                        ' B, so B and A go to Grava_Vetor_Dados_Tela with the record id, and B
                        ' becomes the new baseline. A Cancelar also passes through here, with
                        ' unchanged values.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Me.Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CARTEIRA_AUTORIZADAS", lbl_ID.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        End If

                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure a saved record exists before printing. An unsaved record is saved first, and
    ''' printing stops if no numeric id resulted. A saved record that is open for editing (Editar
    ''' disabled while alter is allowed) gets a save prompt. The report filter uses only the
    ''' material code, so the report lists every row of that material, not just the one on screen.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) AndAlso (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' With material 57 the formula reads {SEL_MATERIAIS_CARTEIRA_AUTORIZADAS.CD_MATERIAL}
            ' = 57. A blank or non-numeric ed_Entidade makes CLng raise, and no report is opened.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_CARTEIRA_AUTORIZADAS.CD_MATERIAL} = " & CLng(ed_Entidade.Text)

            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Guarded by the Editar button state, so the shortcut does nothing on a new record or while
    ''' already editing.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Carteira.Enabled Then txt_Carteira.Focus()

            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, reloads it from the database by id, which discards screen edits and
    ''' returns to browse mode. For an unsaved one, runs Type_Cast on the form and restarts
    ''' new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            'Cancela a edição de um registro e retorna a tela de Consulta

            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads this shared value and then resets it to 0.
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved row, asks for confirmation with No as the default, deletes the row, then
    ''' renumbers the material's remaining items. For an unsaved row, it only asks whether to
    ''' abandon the entry. Both paths reload the grid and end in Novo(2), which starts a blank
    ''' record.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Dependente : " & txt_Carteira.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                ' The delete is keyed on material and item number taken from ed_Entidade and
                ' ed_Item, not on CD_ID, so those boxes must hold the loaded row's values.
                Call Deleta_Dados("TBL_MATERIAIS_CARTEIRA_AUTORIZADAS", "(CD_MATERIAL = " & CLng(ed_Entidade.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                Linha_Atual -= 1

                ' Example: items 1, 2, 3 with item 2 deleted leave 1 and 3, which Atualiza_Item
                ' renumbers to 1 and 2.
                Call Atualiza_Item()

            Else
                'se estiver sendo incluido o usuario pode cancelar a inclusao
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Totais_Itens()

            ' Command 2 skips the save prompt and closes the edit recordset, so the next Gravar
            ' reopens it empty.
            Call Novo(2)
            If txt_Carteira.Enabled Then txt_Carteira.Focus()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only while Salvar is enabled. A new row (lbl_ID not numeric) gets AddNew, the creating
    ''' user and an item number for its material. Every save sets the updating user, material, item,
    ''' carteira and timestamp, then calls Update. Afterwards the row is reloaded by id, which also
    ''' puts the form back in browse mode and refreshes the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the current box so its Validating handler can set ErrorProvider
            ' messages before the check below.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Flags a blank carteira even when the box was never focused, so its Validating
            ' handler never ran.
            If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbEntidades_Dependentes

                ' A filter of CD_ID = 0 yields no rows but gives the field layout for AddNew.
                ' After Localizar the recordset is already open on the loaded row, and that row is
                ' updated in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_CARTEIRA_AUTORIZADAS WHERE (CD_ID = 0)"

                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    SQL = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The item number is fetched into ed_Item before the fields are copied, so the
                    ' value written below and the value shown on screen are the same.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CARTEIRA_AUTORIZADAS", "CD_MATERIAL = " & CLng(ed_Entidade.Text))
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's id comes from Busca_Identity for the table. Reloading by id through the
            ' view fills DS_CARTEIRA, the user logins and the dates on screen.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_CARTEIRA_AUTORIZADAS")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When that setting is on, the New shortcut is queued so a blank record opens right
            ' after saving; it reaches Novo through the form's KeyDown.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' Cancels pending field changes on the current row so a failed Update does not leave
            ' them waiting for the next save.
            If TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one row from SEL_MATERIAIS_CARTEIRA_AUTORIZADAS by the id in Codigo_Pesquisado; a
    ''' value of 0 means nothing to find. Each screen field is set only when its value is numeric, a
    ''' date or not null. Otherwise the text left after Type_Cast stays.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbEntidades_Dependentes
                ' An ADO Recordset cannot be opened while already open, so the earlier row is
                ' closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Dim SQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_CARTEIRA_AUTORIZADAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Clearing the shared id stops a later call from reloading the same row by
                ' accident.
                Codigo_Pesquisado = 0

                SQL = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value

            End With

            ' txt_Carteira_Validating skips its lookup while the box still equals this text, so a
            ' carteira just loaded is not queried again.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' The header must come before the grid, because the grid query converts ed_Entidade
            ' with CLng.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Command 0 comes from the user or from Load and respects the Novo button. It offers to save a
    ''' record still open for editing and stops if errors remain after that save. Command 2 comes
    ''' from Excluir and closes the edit recordset. Any command then resets the fields and enters
    ''' new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' Editar is disabled both for a new record and while editing, which is the state
                ' that can hold unsaved data.
                If (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads frm_Materiais directly, so that form's code box must hold a numeric material code. The
    ''' grid load, Relatorio, Excluir and Gravar all convert ed_Entidade with CLng.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Materiais.txt_Codigo.Text
            lbl_Entidade.Text = frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()

        Try

            Call Carrega_Grid_Itens()

            Call Formata_Campos()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid on each call with a new DataSet and BindingSource. Rows are ordered by
    ''' CD_ITEM, so the grid index follows item order. An index in Linha_Atual beyond the new row
    ''' count raises after the grid is already bound.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim DS As New DataSet
            Dim BSource As New BindingSource
            Dim sSQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_CARTEIRA_AUTORIZADAS WHERE (CD_MATERIAL = " & CLng(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(sSQL, DS, "SEL_MATERIAIS_CARTEIRA_AUTORIZADAS")

            BSource.DataSource = DS
            BSource.DataMember = DS.Tables("SEL_MATERIAIS_CARTEIRA_AUTORIZADAS").TableName

            dgv_Detalhamento.DataSource = BSource

            If Linha_Atual > 0 Then
                ' Binding selects the first row by default, so it is cleared before the remembered
                ' row is selected.
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)

            sSQL = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM for the current material to 1..n in its existing order, with one UPDATE
    ''' per row keyed on the material and the old item number. Example: items 1, 3, 4 become 1, 2,
    ''' 3. Because rows are walked in ascending order and no new number exceeds the old one, an
    ''' UPDATE never matches a row still to be visited, as long as item numbers are distinct.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            'Atualiza o Sequenciamento de Item
            Dim SQL As String
            Dim Tb_MaxItem As New ADODB.Recordset
            Dim Codigo_Material As Long = CLng(ed_Entidade.Text)

            With Tb_MaxItem

                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseClientBatch : SQL = "SELECT * FROM DBO.TBL_MATERIAIS_CARTEIRA_AUTORIZADAS WHERE (CD_MATERIAL = " & Codigo_Material & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_MaxItem, SQL)

                SQL = String.Empty

                ' The client-side cursor set above is what gives a usable RecordCount here.
                If .RecordCount > 0 Then
                    Dim Sequencia As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CARTEIRA_AUTORIZADAS SET CD_ITEM = " & Sequencia & " WHERE (CD_MATERIAL = " & Codigo_Material & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")

                        Sequencia += 1
                        .MoveNext()
                    Loop

                End If
                .Close()

            End With

            Tb_MaxItem = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' With AutoGenerateColumns off, binding fills only the designed columns instead of adding one
    ''' per view field. The double-click handler reads a cell named CD_ID, so such a column must
    ''' exist. This runs on Load before the first grid load.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the unit-value decimal places for the current empresa and filial. When no row
    ''' matches, the field keeps its earlier value.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Tb_Empresas_Filiais As New ADODB.Recordset
            With Tb_Empresas_Filiais

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch : Dim SQL As String = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Empresas_Filiais, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(Tb_Empresas_Filiais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Me.Numero_Casas_Decimais_Vl_Unitario = Tb_Empresas_Filiais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Me.Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If

                .Close()
            End With

            Tb_Empresas_Filiais = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases all three recordsets, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Carteiras_Autorizada_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing
            If TbEntidades.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades.Close()
            TbEntidades = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            'Restaura o Menu para Padrao
            Call Libera_Form(Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: toolbar clicks queue these same keys, so clicks and shortcuts take one
    ''' path. Keys pressed with Shift are ignored, and each action checks its own button state.
    ''' Leaving Handled False lets the key continue to other handlers.
    ''' </summary>
    Private Sub frm_Materiais_Carteiras_Autorizada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                'Basicamente tira as teclas SHIFT+CTRL
                e.Handled = False : Call Novo(0) : If txt_Carteira.Enabled Then txt_Carteira.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False : Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False : Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False : Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False : Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Carteira.Enabled Then txt_Carteira.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_MATERIAIS_CARTEIRA_AUTORIZADAS", "SEL_MATERIAIS_CARTEIRA_AUTORIZADAS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False : Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Carteiras_Autorizada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a registration screen (frm_Nome "CHAMOU_CADASTRO") with an id waiting in
    ''' Codigo_Pesquisado, the row is loaded at once and the window keeps its size; otherwise the
    ''' window is maximized.
    ''' </summary>
    Private Sub frm_Materiais_Carteiras_Autorizada_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions come first because Novo and Controla_Botoes read them. The
    ''' recordsets get their connection before Gravar and Localizar open them without one. The
    ''' header is loaded before the grid, and the carteira setting before the user can type a code.
    ''' Novo(0) runs last.
    ''' </summary>
    Private Sub frm_Materiais_Carteiras_Autorizada_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            'Carrega as permissoes para o usuario
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False)

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users who may alter. A record in new or edit state (Editar disabled) gets a
    ''' save prompt. vbOKCancel (1) plus vbAbortRetryIgnore (2) adds up to 3, the value of
    ''' vbYesNoCancel, so the box shows Yes, No and Cancel, with the third button, Cancel, as the
    ''' default.
    ''' </summary>
    Private Sub frm_Materiais_Carteiras_Autorizada_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbOKCancel + vbAbortRetryIgnore + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select

                End If

                ' Closing is refused while any ErrorProvider message remains, including one left
                ' by a failed save after Yes. On No the provider was just cleared, so the form
                ' closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button only queues the key that Busca_Descricao_Tecla gives for its configured
    ''' code, so the work happens in the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the row's id and index. Localizar then reloads the grid, and Linha_Atual reselects
    ''' this row.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' History is opened only for a saved record. frm_Nome tells the search form which form called
    ''' it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub

        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.")
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira)
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The search key opens the same carteira search as the button beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank code is flagged and its description cleared without cancelling, so focus can still
    ''' leave the box. For a numeric code, a missing carteira is flagged and the event cancelled,
    ''' keeping focus in the box. A found one shows DS_CARTEIRA and clears the error. A value that
    ''' passes IsNumeric but overflows CInt, such as 99999999999, raises and is reported by
    ''' Trata_Erros.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Tb_Carteira As New ADODB.Recordset
                With Tb_Carteira
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    Dim SQL As String

                    If validarFiliaisCarteiraPagamento Then
                        SQL = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CInt(txt_Carteira.Text) & " AND X_ATIVO = 1"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Carteira, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "")
                    End If

                    .Close()

                End With

                Tb_Carteira = Nothing

            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' For this form the search is tagged "frm_Materiais_Carteiras_Autorizada_Carteira",
            ' which identifies both the caller and the field being searched.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
