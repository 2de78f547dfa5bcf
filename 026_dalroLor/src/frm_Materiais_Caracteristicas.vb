' Edits the characteristic rows (code, unit, specification, result, method, notes) that belong to
' the material open in frm_Materiais, and keeps a grid of all rows for that material. Load reads
' the user's permissions into TbPermissoes and then starts a blank entry. Shown either loads one
' item directly or fills the header and the grid. Toolbar buttons replay their shortcut key
' through SendKeys, so every action goes through the form's KeyDown dispatcher. Gravar writes
' through TbLaudoItens and then calls Localizar, which reloads the row, header and grid and ends
' in Controla_Botoes(4), where screen snapshots are compared and logged; the shared
' Codigo_Pesquisado value carries the item number into Localizar, and a numeric lbl_ID marks a
' saved record.
Imports System.ComponentModel
Public Class frm_Materiais_Caracteristicas

    ''' <summary>
    ''' Single-row recordset that Gravar edits and Localizar reloads. Load gives it a client-side
    ''' cursor on ConexaoBd.CnBanco. Novo(2) and FormClosed close it, and Localizar closes it before
    ''' reopening.
    ''' </summary>
    Private TbLaudoItens As New ADODB.Recordset

    ''' <summary>
    ''' Gets the same connection and client cursor as TbLaudoItens in Load, and is closed and
    ''' released in FormClosed.
    ''' </summary>
    Private TbLaudo_Total As New ADODB.Recordset

    ''' <summary>
    ''' Permission row for this form and user, holding the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags.
    ''' It is filled in Load before Novo(0) runs, and Controla_Botoes, Relatorio and FormClosing
    ''' read it afterwards.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index taken on double click and reduced by one after a delete. Carrega_Grid_Itens
    ''' reselects it only when it is above zero, so deleting the row at index 0 gives -1 and no row
    ''' is reselected.
    ''' </summary>
    Private Linha_Atual As Integer

    ''' <summary>
    ''' Screen snapshot taken on the latest mode-4 pass of Controla_Botoes. A one-element array is
    ''' the "no snapshot" state.
    ''' </summary>
    Private Vetor_Dados_Atual As String() = New String(0) {}

    ''' <summary>
    ''' Snapshot stored by the previous mode-4 pass. Changes are logged only when it holds more than
    ''' one element, which happens only after a real snapshot has been stored.
    ''' </summary>
    Private Vetor_Dados_Anterior As String() = New String(0) {}

    ''' <summary>
    ''' Opens the permission view for this form's Name and the current Codigo_Usuario, then marks
    ''' the caption as read-only when the user may neither insert, delete nor change.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try 
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty
            ' Read-only only when all three flags are False. For example, X_ALTERAR = True with
            ' the other two False leaves the caption alone.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text += " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by position. The history
    ''' button uses index 96, so the list must hold at least 97 images, or the assignment throws
    ''' into the catch after the earlier buttons are already set.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try 
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state for a screen mode: 1 for a new entry, 3 for editing, 4 for
    ''' showing a saved row. Any other value only updates the status text. A user with none of the
    ''' three flags gets fields and action buttons disabled whatever mode is asked.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try 
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' In new mode Excluir is enabled alongside Salvar, because Excluir on an
                    ' unsaved entry asks "Cancelar Cadastro?" and discards it. Without X_INCLUIR
                    ' both stay disabled and Habilita_Campo gets 2 instead of 1.
                    Case 1 ' Modo Novo / Alterar
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots means the next mode-4 pass only records a
                        ' baseline. New rows therefore log nothing on their first save, and later
                        ' saves compare against that baseline.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Caracteristica.Enabled = True Then
                            txt_Caracteristica.Focus()
                        End If

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode changes nothing without X_ALTERAR, so the buttons stay as the
                    ' previous mode-4 pass left them. Excluir additionally needs X_EXCLUIR.
                    Case 3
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
                    ' Saved-row mode: fields are disabled, Novo and Editar follow their
                    ' permissions, and Salvar, Excluir and Cancelar are off. A disabled Editar is
                    ' what Relatorio, Novo and FormClosing read as "unsaved edits pending".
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

                        ' The current screen is captured and, if a previous snapshot exists, both
                        ' arrays go to Grava_Vetor_Dados_Tela with the table name and lbl_ID. Then
                        ' the current one becomes the previous one. Trace: loading row A stores
                        ' snapshot A without logging; editing and saving reloads A', logs A
                        ' against A', and keeps A' as the new baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CARACTERISTICAS", CStr(lbl_ID.Text), Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the characteristics report for the whole material, not just the shown row. An unsaved
    ''' entry is forced through Gravar first, and the report is skipped if lbl_ID is still not
    ''' numeric afterwards, for example when validation failed or Salvar was disabled. A saved row
    ''' being edited offers a save first, but only to users with X_ALTERAR.
    ''' </summary>
    Private Sub Relatorio()

        Try 
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula is built from ed_Lote, the material code, and is stored in the
            ' shared Ds_Formula_Relatorio before Centra_Relatorio runs, so every CD_ITEM of that
            ' material is included.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_CARACTERISTICAS.CD_MATERIAL} = " & CStr(ed_Lote.Text)
            Call Centra_Relatorio("rel_Materiais_Caracteristicas.lay", "DADOS DAS CARACTERISTICAS.", "Relatório de Características de Materiais", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The button state is the gate here because the shortcut key reaches KeyDown even when the
    ''' button is disabled.
    ''' </summary>
    Private Sub Alterar()

        Try 
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Caracteristica.Enabled = True Then
                txt_Caracteristica.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For a saved row, edits are discarded by reloading it from the database through Localizar
    ''' with the current item number. For an unsaved entry, the screen goes through Type_Cast and
    ''' back to new mode.
    ''' </summary>
    Private Sub Cancelar()

        Try 
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a saved row by material and item number after a confirmation that defaults to No.
    ''' Excluir then renumbers the remaining items and steps Linha_Atual back one row. For an
    ''' unsaved entry it only confirms cancelling. Both paths reload the grid and start a fresh
    ''' entry through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try 
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " & Me.lbl_Caracteristica.Text & "?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                ' The key is the pair of material code and item number, because item numbers
                ' repeat across materials.
                Call Deleta_Dados("TBL_MATERIAIS_CARACTERISTICAS", "(CD_MATERIAL = " & Val(Me.ed_Lote.Text) & ") AND (CD_ITEM = " & Val(Me.ed_Item.Text) & ")")
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Call Carrega_Grid_Itens()
            Call Novo(2)
            If txt_Caracteristica.Enabled = True Then
                txt_Caracteristica.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the three required fields, then inserts or updates through TbLaudoItens and
    ''' reloads the saved row. The Salvar button state gates the save, since Relatorio, Novo,
    ''' FormClosing and the notes field can all call this directly.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try 
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Posts a Tab keystroke so focus leaves the field being typed in.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            'Verificação dos campos que são obrigatórios
            If IsNumeric(txt_Caracteristica.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Código da Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Resultado.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Resultado, "Descrição do Resultado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Especificacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Especificacao, "Descrição da Específicação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verificações Lógicas
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            Dim sql As String = String.Empty

            'Abertura da Consulta
            With TbLaudoItens
                ' When closed, the recordset is opened on a CD_MATERIAL = 0 filter only to get an
                ' updatable row set for AddNew. When Localizar has left it open, the update path
                ' writes over its current row, so an update depends on Localizar having loaded
                ' that row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    sql = "SELECT * FROM DBO.TBL_MATERIAIS_CARACTERISTICAS WHERE (CD_MATERIAL = 0)"
                    .Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    sql = String.Empty
                End If
                ' New rows record the creating user and take their item number from Busca_MaxItem
                ' over the material. The filter uses frm_Materiais.txt_Codigo while CD_MATERIAL is
                ' taken from ed_Lote; these agree because Carrega_Dados_Cabecalho copies one into
                ' the other.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "SEL_MATERIAIS_CARACTERISTICAS", "CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text))
                End If
                .Fields("CD_MATERIAL").Value = Me.ed_Lote.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_CARACTERISTICA").Value = txt_Caracteristica.Text
                .Fields("DS_UNIDADE").Value = txt_Unidade.Text
                .Fields("DS_ESPECIFICACAO").Value = txt_Especificacao.Text
                .Fields("DS_RESULTADO").Value = txt_Resultado.Text
                .Fields("DS_METODO").Value = txt_Metodo.Text
                ' Blank or whitespace-only notes are stored as NULL, and Localizar then leaves
                ' txt_OBS untouched.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor rather than the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert, lbl_ID takes the new identity from Busca_Identity. Both branches
            ' then reload by item number, which refreshes the grid and returns the screen to mode
            ' 4.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_CARACTERISTICAS")
                Codigo_Pesquisado = Me.ed_Item.Text

                Call Localizar()

            Else
                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open and positioned on a row,
            ' so the catch block does not raise again on a closed or empty set.
            If TbLaudoItens.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not TbLaudoItens.BOF AndAlso Not TbLaudoItens.EOF Then TbLaudoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the item whose number is in the shared Codigo_Pesquisado for the material open in
    ''' frm_Materiais. A value of zero means there is nothing to load. On success it refreshes the
    ''' header and grid and switches to mode 4; when no row matches it switches to mode 4 and ends
    ''' the loading indicator.
    ''' </summary>
    Private Sub Localizar()

        Try 
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Dim Sql As String = String.Empty

            'Verifica o Estado do Record
            With TbLaudoItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_CARACTERISTICAS WHERE (CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Reset right after opening, so each caller must set the item number again before
                ' calling.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Each control is assigned only when its column holds a number, date or non-NULL
                ' value. A NULL column leaves the control as Type_Cast(Me) left it. The recordset
                ' stays open on this view row, and Gravar's update path writes through it.
                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("CD_ID").Value) = True Then
                        Me.lbl_ID.Text = .Fields("CD_ID").Value
                    End If

                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                        Me.ed_Item.Text = .Fields("CD_ITEM").Value
                    End If

                    If IsNumeric(.Fields("CD_CARACTERISTICA").Value) = True Then
                        Me.txt_Caracteristica.Text = .Fields("CD_CARACTERISTICA").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    If IsDBNull(.Fields("DS_UNIDADE").Value) = False Then
                        Me.txt_Unidade.Text = .Fields("DS_UNIDADE").Value
                    End If

                    If IsDBNull(.Fields("DS_ESPECIFICACAO").Value) = False Then
                        Me.txt_Especificacao.Text = .Fields("DS_ESPECIFICACAO").Value
                    End If

                    If IsDBNull(.Fields("DS_RESULTADO").Value) = False Then
                        Me.txt_Resultado.Text = .Fields("DS_RESULTADO").Value
                    End If

                    If IsDBNull(.Fields("DS_METODO").Value) = False Then
                        Me.txt_Metodo.Text = .Fields("DS_METODO").Value
                    End If

                    If IsDBNull(.Fields("DS_OBS").Value) = False Then
                        Me.txt_OBS.Text = .Fields("DS_OBS").Value
                    End If

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If IsDBNull(.Fields("DS_CARACTERISTICA").Value) = False Then
                        Me.lbl_Caracteristica.Text = .Fields("DS_CARACTERISTICA").Value
                    End If

                Else
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            End With

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it needs Novo enabled, offers to save pending edits, and stops
    ''' if that save left validation errors. Comando 2 comes from Excluir and closes TbLaudoItens,
    ''' so the next Gravar reopens the empty placeholder query.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try 
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                ' State 1 is adStateOpen.
                If TbLaudoItens.State = 1 Then TbLaudoItens.Close()
            End If
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the material code and description from frm_Materiais. ed_Lote is the material key
    ''' used by the grid, delete, renumbering and report, so this must run before
    ''' Carrega_Grid_Itens.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try 
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Lote.Text = frm_Materiais.txt_Codigo.Text
            lbl_Descricao_Tecnica.Text = frm_Materiais.txt_Material.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only shows a status message and lets pending UI events run.
    ''' </summary>
    Private Sub Formata_Campos()

        Try 
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds the grid to a fresh DataSet of all rows for the material in ed_Lote, ordered by item
    ''' number. When Linha_Atual is above zero, that row is reselected, so it must be below the new
    ''' RowCount.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try 

            Dim DsGrid As New DataSet
            Dim BsGrid As New BindingSource

            Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_CARACTERISTICAS WHERE (CD_MATERIAL = " & Val(Me.ed_Lote.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, DsGrid, "SEL_MATERIAIS_CARACTERISTICAS", 0)
            BsGrid.DataSource = DsGrid
            BsGrid.DataMember = DsGrid.Tables("SEL_MATERIAIS_CARACTERISTICAS").TableName
            dgv_Detalhamento.DataSource = BsGrid
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Loading_Fim(False)

            Sql = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the material's items as 1, 2, 3 and so on in their current CD_ITEM order, closing
    ''' the gap a delete leaves. Items 1, 2, 4 and 5 become 1, 2, 3 and 4. Because rows are walked
    ''' upward and numbers only shrink, each target number is already free when reached: 4 becomes 3
    ''' after 3 is gone, then 5 becomes 4.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try 
            Dim rs As New ADODB.Recordset
            Dim sql As String

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                sql = "SELECT * FROM DBO.SEL_MATERIAIS_CARACTERISTICAS WHERE (CD_MATERIAL = " & Val(ed_Lote.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                sql = String.Empty

                ' The client cursor keeps the list read before the UPDATEs, so the loop walks the
                ' original numbers. Each UPDATE is run on the connection against
                ' SEL_MATERIAIS_CARACTERISTICAS.
                If .RecordCount > 0 Then
                    Dim Contador As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.SEL_MATERIAIS_CARACTERISTICAS SET CD_ITEM = " & CStr(Contador) & " WHERE (CD_MATERIAL = " & Val(ed_Lote.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Contador = Contador + 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            rs = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the header alignment of the first four grid columns and turns off automatic columns.
    ''' Shown calls it before the grid is first bound, so columns 0 to 3 must already exist at that
    ''' point, and later bindings add no columns for the other view fields.
    ''' </summary>
    Private Sub Alinha_Header()

        Try 

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes any open recordset (State 1 is adStateOpen) and drops the reference before
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Caracteristicas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try 
            If TbLaudoItens.State = 1 Then TbLaudoItens.Close()
            TbLaudoItens = Nothing
            If TbLaudo_Total.State = 1 Then TbLaudo_Total.Close()
            TbLaudo_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's actions. The toolbar buttons reach it through SendKeys.
    ''' Each shortcut counts only without Shift, and e.Handled stays False. Focus moves to
    ''' txt_Caracteristica before Novo and Cancelar run.
    ''' </summary>
    Private Sub frm_Materiais_Caracteristicas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try 
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Caracteristica.Enabled = True Then
                    txt_Caracteristica.Focus()
                End If
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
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
                If txt_Caracteristica.Enabled = True Then
                    txt_Caracteristica.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "SEL_MATERIAIS_CARACTERISTICAS", "SEL_MATERIAIS_CARACTERISTICAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Materiais_Caracteristicas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try 
            ' Enter_Tab gets every key typed on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Materiais_Caracteristicas_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try 
            ' When opened from another screen with an item number, the grid columns are set up,
            ' that item is loaded directly and the rest of the setup is skipped.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                ' When the item is found, Localizar fills the header and grid itself; the window
                ' is not maximized on this path.
                Call Alinha_Header()
                Call Localizar()
                Exit Sub
            End If

            ' Columns are aligned before the first binding, and the header comes before the grid
            ' because the grid filters by ed_Lote.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes, which reads
    ''' TbPermissoes. The recordsets get the connection and a client-side cursor here, so Gravar and
    ''' Localizar only pass SQL to Open and can rely on RecordCount.
    ''' </summary>
    Private Sub frm_Materiais_Caracteristicas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try 
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'Parametros da Consulta
            With Me.TbLaudoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'Parametros da Consulta
            With Me.TbLaudo_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only users with X_ALTERAR are asked, and only while Editar is disabled, which means a new or
    ''' edited row may be unsaved. Adding AbortRetryIgnore (2) and OkCancel (1) gives YesNoCancel
    ''' (3), which is why the cases test Yes, No and Cancel, with Cancel as the default.
    ''' </summary>
    Private Sub frm_Materiais_Caracteristicas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try 
            If TbPermissoes.Fields("X_Alterar").Value = True Then 'Verifica se o usuario tem permissao para alterar
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", CType(MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, MsgBoxStyle), My.Application.Info.Title)
                        Case MsgBoxResult.Yes ' Yes'
                            Call Gravar(0)
                        Case MsgBoxResult.No ' No'
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' After Yes, a save that failed validation leaves errors on the provider and keeps
                ' the form open. After No, the errors were cleared, so the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Caracteristica_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caracteristica.GotFocus

        Call ComFocus(Me, txt_Caracteristica, "Código da Característica.", 0)

    End Sub

    Private Sub txt_Caracteristica_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caracteristica.LostFocus

        Call SemFocus(Me, txt_Caracteristica, 1)

    End Sub

    Private Sub txt_Caracteristica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Caracteristica.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' The search key opens the same lookup as the button beside the field.
    ''' </summary>
    Private Sub txt_Caracteristica_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Caracteristica.KeyDown

        Try 
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Caracteristica_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' An empty code is marked and its description cleared, and the placeholder text in
    ''' txt_DescCampo is skipped. A numeric code is looked up in TBL_LAUDO_ANALISE_CARACTERISTICAS:
    ''' if missing, the field is marked and e.Cancel keeps focus there; if found, the description
    ''' label is filled and an empty message is passed. A non-numeric code is marked without
    ''' cancelling, so Gravar's check catches it later.
    ''' </summary>
    Private Sub txt_Caracteristica_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Caracteristica.Validating

        Try 
            If txt_Caracteristica.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Código da Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Caracteristica.Text = ""
                Exit Sub
            ElseIf txt_Caracteristica.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Caracteristica.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Características."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sql = "SELECT CD_CARACTERISTICA, DS_CARACTERISTICA FROM DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS WHERE CD_CARACTERISTICA = " & txt_Caracteristica.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Caracteristica.Text = .Fields("DS_CARACTERISTICA").Value
                        ' The code is written back as the database returns it, so the field shows
                        ' the stored form of the number.
                        Me.txt_Caracteristica.Text = .Fields("CD_CARACTERISTICA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                Me.lbl_Caracteristica.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Código do Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name plus "_Caracteristicas" before frm_PesqPadrao opens for
    ''' the characteristics table.
    ''' </summary>
    Private Sub btn_Caracteristica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Caracteristica.Click

        Try 
            frm_Nome = Me.Name & "_Caracteristicas"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Laudo_Analise_Caracteristicas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut key, named by Busca_Descricao_Tecla and wrapped in
    ''' braces, so the action runs through the form's KeyDown like a typed shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try 
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Takes the clicked row's CD_ITEM as the item to load and remembers its index, so the grid
    ''' reload inside Localizar reselects it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try 
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The unit, specification, result, method and notes fields all follow the same pattern:
    ''' ComFocus with a hint on entry, SemFocus on exit, and keystrokes passed through Letras.
    ''' </summary>
    Private Sub txt_Unidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.GotFocus

        Call ComFocus(Me, txt_Unidade, "Unidade do Produto.", 0)

    End Sub

    Private Sub txt_Unidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.LostFocus

        Call SemFocus(Me, txt_Unidade, 1)

    End Sub

    Private Sub txt_Unidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Especificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especificacao.GotFocus

        Call ComFocus(Me, txt_Especificacao, "Específicação do Item.", 0)

    End Sub

    Private Sub txt_Especificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especificacao.LostFocus

        Call SemFocus(Me, txt_Especificacao, 1)

    End Sub

    Private Sub txt_Especificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Especificacao.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Unlike the characteristic code, an empty specification is marked but never cancels, so focus
    ''' can still leave; Gravar checks it again with Trim.
    ''' </summary>
    Private Sub txt_Especificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Especificacao.Validating

        Try 
            If txt_Especificacao.Text = txt_DescCampo Then
                Exit Sub
            ElseIf txt_Especificacao.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Especificacao, "Código da Específicação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Especificacao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Resultado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Resultado.GotFocus

        Call ComFocus(Me, txt_Resultado, "Resultado da Análise.", 0)

    End Sub

    Private Sub txt_Resultado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Resultado.LostFocus

        Call SemFocus(Me, txt_Resultado, 1)

    End Sub

    Private Sub txt_Resultado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Resultado.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Same rule as the specification: an empty result is marked without cancelling, and a filled
    ''' one is passed an empty message.
    ''' </summary>
    Private Sub txt_Resultado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Resultado.Validating

        Try 
            If txt_Resultado.Text = txt_DescCampo Then
                Exit Sub
            ElseIf txt_Resultado.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Resultado, "Código do Resultado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Resultado, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Metodo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Metodo.GotFocus

        Call ComFocus(Me, txt_Metodo, "Método Utilizado.", 0)

    End Sub

    Private Sub txt_Metodo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Metodo.LostFocus

        Call SemFocus(Me, txt_Metodo, 1)

    End Sub

    Private Sub txt_Metodo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Metodo.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Only a saved row (numeric lbl_ID) has a change history to open, and frm_Nome carries this
    ''' form's name to the log search.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus

        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)

    End Sub

    ''' <summary>
    ''' Plain Enter in the notes field offers to save, with No as the default; Ctrl+Enter skips the
    ''' prompt.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        If e.Modifiers <> Keys.Control AndAlso e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar Dados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If

    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus

        Call SemFocus(Me, txt_OBS, 1)

    End Sub

End Class
