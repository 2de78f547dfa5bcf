' Maintains the TBL_MATERIAIS_AGREGADOS rows that link the material open in frm_Materiais to other
' materials, and keeps a mirrored row for each link. On Load, the user's permission flags go into
' TbPermissoes, the recordsets are bound to CnBanco, and Novo(0) puts the screen into new-record
' mode; Shown then copies the parent header and fills the grid. Toolbar buttons only send their
' configured shortcut key, and the form's KeyDown turns each key into Novo, Gravar, Excluir,
' Alterar, Cancelar or Relatorio. Gravar writes through the shared item recordset, reloads with
' Localizar, and then creates the reverse link; Excluir deletes the row and its reverse and
' renumbers the remaining items. Controla_Botoes sets the button state for each mode and, after
' each load, compares screen snapshots to log changes.
Imports ADODB

Public Class frm_Materiais_Agregados
    ''' <summary>
    ''' Shared between Localizar, which opens it on the found row, and Gravar, which updates that
    ''' same open row or adds a new one; it stays open between the two calls, with a pessimistic
    ''' lock.
    ''' </summary>
    Dim frm_Materiais_Agregados_Itens As New ADODB.Recordset
    Dim frm_Materiais_Agregados_Total As New ADODB.Recordset
    ''' <summary>
    ''' Holds the user's permission row for this form, with the X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' flags; it is filled on Load and read by Controla_Botoes, Relatorio and FormClosing.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index remembered on double-click, reselected by Carrega_Grid_Itens and moved up one
    ''' by Excluir.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots used for change logging; a one-element array means no baseline has been
    ''' taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Procedimentos e Funções"
    ''' <summary>
    ''' Opens the permission view filtered by this form's name and the user's code into
    ''' TbPermissoes, and marks the caption read-only when all three flags are false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            TbPermissoes.ActiveConnection = CnBanco
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient

            Dim Sql As String
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                  "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' The three flags are combined with a non-short-circuit And, so all three fields are
            ' read every time.
            If TbPermissoes("X_INCLUIR").Value = False And
               TbPermissoes("X_EXCLUIR").Value = False And
               TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Image indices point into the main form's shared image list, so reordering that list
            ' changes these icons.
            bar_Menu.ImageList = frm_Principal.img_Menus                        ' Atribui as imagens do menu principal.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)                  ' Atribui a imagem correspondente ao botão.
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 is new-record mode, 3 is edit mode and 4 is the state after a record is loaded;
    ''' any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Without any write permission, this branch locks the fields and disables every
            ' editing button whatever Comando asks for; btn_Cancelar keeps its previous state.
            If TbPermissoes("X_INCLUIR").Value = False And
               TbPermissoes("X_EXCLUIR").Value = False And
               TbPermissoes("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' New mode needs include permission; without it the fields stay locked,
                        ' while Novo and Editar are still turned off below.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots go back to one element, so the first Comando 4 after a
                        ' new record sets a baseline instead of logging against the previous
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Habilita_Campo runs before this check, so focus is only attempted when
                        ' that call left the key field enabled.
                        If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()
                        ' Proposes the next item number for the parent material, using the code
                        ' read from frm_Materiais.txt_Codigo.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_AGREGADOS", "CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text))
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR this case changes nothing, so the screen stays in its
                    ' previous read-only state.
                    Case 3  'EDITAR REGISTRO
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' After a load the fields are locked and Delete is off, so Delete only becomes
                    ' available after entering edit mode with X_EXCLUIR.
                    Case 4  'Localizado
                        Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken last, after Localizar has filled every field. For
                        ' example, the first load after Novo finds a one-element baseline and logs
                        ' nothing; the load that follows a save compares the saved values against
                        ' that baseline and logs the differences.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_AGREGADOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next load's
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record is saved before printing, then opens the print-settings form and the
    ''' report filtered by the current material.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first, and printing stops if saving still produced no ID.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                ' A disabled Editar button means the screen is in new or edit mode, so there may
                ' be unsaved changes to offer saving.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Ds_Formula_Relatorio carries the record filter to the report; with ed_Material "15"
            ' it becomes "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = 15", and Val turns non-numeric
            ' text into 0.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = " & Val(ed_Material.Text)
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The button-state guard makes the shortcut key honor the same permissions as the toolbar
    ''' button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which drops unsaved edits;
    ''' an unsaved one is cleared and returned to new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads this shared code and resets it to 0 after querying.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shown item and its mirrored link, or, for an unsaved record, asks only whether
    ''' to abandon it.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto_Generico.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' The row is identified by material and item number rather than by CD_ID.
                Deleta_Dados("TBL_MATERIAIS_AGREGADOS", "(CD_MATERIAL = " & Val(ed_Material.Text) & ") AND " &
                             "(CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' The reverse link is found from txt_Produto_Generico and ed_Material as they
                ' still appear on screen, so this must run before Novo(2) clears the form.
                Verifica_Similares(True)

                ' Keeps the remembered selection on the row above; with Linha_Atual 3 it becomes
                ' 2, and from 0 it becomes -1, which Carrega_Grid_Itens ignores because it only
                ' selects when the index is above 0.
                Linha_Atual = Linha_Atual - 1
                ' Renumbers the remaining items so the deleted number leaves no gap.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Reloads the grid, then Novo(2) closes the shared recordset so the next save starts a
            ' fresh one.
            Carrega_Grid_Itens()
            Novo(2)
            If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the key field, inserts or updates the item through the shared recordset, reloads
    ''' it, and ensures the mirrored link exists.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled Save button makes this a no-op, so Relatorio, Novo and FormClosing can
            ' call it without checking permissions first.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Leaving the focused control fires its Validating handler, which may set an error
            ' before the check below; the DoEvents that follows lets the queued key be processed.
            SendKeys.Send("{TAB}")  ' Força Atualizar Campos

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Produto_Generico.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon still set on the form, from here or from a field's Validating, stops
            ' the save and moves focus to the faulty field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Dim Sql As String
            Loading_Inicia(False)

            With frm_Materiais_Agregados_Itens
                ' When no row is loaded (after Novo(2) or on the first save), a filtered query on
                ' material 0 gives an updatable recordset with the table's fields for AddNew.
                If .State = ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_AGREGADOS WHERE (CD_MATERIAL = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' Without an ID a new row is added and its creating user is stored; otherwise the
                ' row that Localizar left current is overwritten, and only the last-changing user
                ' is refreshed.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL_AGREGADO").Value = txt_Produto_Generico.Text
                ' Blank or whitespace-only notes are stored as NULL instead of an empty string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If
                ' The timestamp comes from the database server, not the workstation clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row's identity is fetched into lbl_ID; in both branches Localizar then reloads
            ' the row by item number, refreshing labels, grid and the change snapshot.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_AGREGADOS")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            ' Runs after the reload, so the mirrored link uses the saved product and item values.
            Verifica_Similares(False)

            ' When the X_Novo_Registro_Item setting is on, the Novo shortcut is sent to start the
            ' next item. Editar is enabled again after the reload, so Novo(0) does not prompt to
            ' save.
            If X_Novo_Registro_Item = True Then
                Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Novo)
                SendKeys.Send("{" & Tecla & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen; pending field changes are discarded only when the recordset
            ' is open and positioned on a record.
            If frm_Materiais_Agregados_Itens.State = 1 AndAlso Not frm_Materiais_Agregados_Itens.BOF AndAlso Not frm_Materiais_Agregados_Itens.EOF Then frm_Materiais_Agregados_Itens.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado for the parent material into the fields,
    ''' then refreshes header, grid and button state.
    ''' </summary>
    Private Sub Localizar()
        Dim Sql As String

        Try
            ' Zero means no item was requested, so the form keeps its current contents.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            With frm_Materiais_Agregados_Itens
                ' The shared recordset is reopened on each search so Gravar later updates exactly
                ' this row.
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' Items are keyed by the parent material from frm_Materiais plus the item number.
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_AGREGADOS " &
                      "WHERE (CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text) & ") AND " &
                      "(CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after querying so a later call does not silently repeat this
                ' search.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Only numeric, date or non-null values are copied, so any other field keeps the
                ' value it had before this fill.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ID").Value) Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If
                    If IsNumeric(.Fields("CD_MATERIAL_AGREGADO").Value) Then
                        txt_Produto_Generico.Text = .Fields("CD_MATERIAL_AGREGADO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_MATERIAL_AGREGADO").Value) Then lbl_Produto_Generico.Text = .Fields("DS_MATERIAL_AGREGADO").Value
                Else
                    ' When nothing is found the header and grid are not reloaded; the found path
                    ' ends the loading indicator inside Carrega_Grid_Itens, so this branch must
                    ' end it itself.
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If
            End With
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            ' Button mode 4 comes last because it snapshots the screen for change logging and
            ' needs every field filled.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request for a new record and 2 follows a deletion; both end in
    ''' new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then ' Clicou Botão Novo
                If btn_Novo.Enabled = False Then Exit Sub
                ' In new or edit mode (Editar disabled) the user is offered saving before the form
                ' is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                               My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' After a deletion the shared recordset is closed, so the next Gravar opens a fresh
            ' one.
            If Comando = 2 Then
                If frm_Materiais_Agregados_Itens.State = ObjectStateEnum.adStateOpen Then
                    frm_Materiais_Agregados_Itens.Close()
                End If
            End If

            Type_Cast(Me)
            ' Mode 1 also resets the change snapshots and proposes the next item number.
            Controla_Botoes(1)   ' Modo Novo Registro

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the parent material's code, name, registration date and user into the read-only
    ''' header.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Material.Text = frm_Materiais.txt_Material.Text

            ' When the parent has no valid registration date yet, today's server date is shown
            ' instead.
            If IsDate(frm_Materiais.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Materiais.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_Materiais.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the grid to every item of the current material in item order through a fresh DataSet
    ''' and BindingSource.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim data As New DataSet
            Dim bs As New BindingSource
            Dim Sql As String

            Sql = "SELECT * FROM DBO.SEL_MATERIAIS_AGREGADOS " &
                  "WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") " &
                  "ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            ' The DataSet table is named SEL_MATERIAIS_AGREGADOS, which the DataMember lookup
            ' below depends on.
            Set_Data_Pesquisa(Sql, data, "SEL_MATERIAIS_AGREGADOS", 0)
            bs.DataSource = data
            bs.DataMember = data.Tables("SEL_MATERIAIS_AGREGADOS").TableName
            dgv_Detalhamento.DataSource = bs
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected by default after binding, so reselection happens only for a
                ' remembered row above 0.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Loading_Fim(False)
            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the material's items consecutively from 1.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAux As New ADODB.Recordset
            Dim Sql As String

            With TbAux
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Rows are read in item order, so each new number is never above the old one.
                Sql = "SELECT * FROM DBO.TBL_MATERIAIS_AGREGADOS " &
                      "WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") " &
                      "ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAux, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' Example: items 1, 3 and 4 after deleting item 2 are updated to 1, 2 and 3,
                    ' one UPDATE per row.
                    Dim X_Item As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ' The client-side cursor holds the rows as first read, so old item numbers
                        ' keep coming from that snapshot while the table is updated beneath it.
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_AGREGADOS " &
                                        "SET CD_ITEM = " & X_Item & " " &
                                        "WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") AND " &
                                        "(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        X_Item = X_Item + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With

            TbAux = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Columns are looked up by name before any data is bound, so they must already exist on the
    ''' grid; turning off AutoGenerateColumns keeps later binding from adding the view's other
    ''' columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps a mirrored link where the two materials swap roles. For material 10 linked to 25, it
    ''' looks for a row with CD_MATERIAL 25 and CD_MATERIAL_AGREGADO 10, inserting one on save or
    ''' deleting it on delete.
    ''' </summary>
    Private Sub Verifica_Similares(ByVal X_Excluir As Boolean)
        Try
            ' Both codes must be numeric, otherwise nothing is checked or changed.
            If Not IsNumeric(ed_Material.Text) Then Exit Sub
            If Not IsNumeric(txt_Produto_Generico.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Similar."
            Application.DoEvents()

            Dim Sql As String
            Dim rsTmp_Similar As New ADODB.Recordset

            With rsTmp_Similar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_MATERIAIS_AGREGADOS " &
                      "WHERE (CD_MATERIAL = " & Val(txt_Produto_Generico.Text) & ") AND " &
                      "(CD_MATERIAL_AGREGADO = " & Val(ed_Material.Text) & ")"
                ' A pessimistic lock keeps the opened recordset updatable for the AddNew below.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty

                ' When no reverse row exists and the link is not being deleted, one is inserted.
                If .RecordCount <= 0 AndAlso X_Excluir = False Then       ' Não existe ainda Similar Gravado
                    frm_Principal.st_Status.Text = "Aguarde... Vinculando Similar."
                    Application.DoEvents()
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_MATERIAL").Value = txt_Produto_Generico.Text
                    ' The mirrored row reuses the current item number rather than the next free
                    ' number for the other material.
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_MATERIAL_AGREGADO").Value = ed_Material.Text
                    .Fields("DS_OBS").Value = DBNull.Value
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                ElseIf X_Excluir = True AndAlso .RecordCount > 0 Then    ' Se a Linha foi excluída
                    frm_Principal.st_Status.Text = "Aguarde... Vinculando Similar."
                    Application.DoEvents()
                    CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_AGREGADOS " &
                                    "WHERE (CD_MATERIAL = " & Val(txt_Produto_Generico.Text) & ") AND " &
                                    "(CD_MATERIAL_AGREGADO = " & Val(ed_Material.Text) & ")")
                End If
                .Close()
            End With
            rsTmp_Similar = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Closes whichever recordsets are still open, drops the references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Agregados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If frm_Materiais_Agregados_Itens.State = ObjectStateEnum.adStateOpen Then
                frm_Materiais_Agregados_Itens.Close()
            End If
            frm_Materiais_Agregados_Itens = Nothing

            If frm_Materiais_Agregados_Total.State = ObjectStateEnum.adStateOpen Then
                frm_Materiais_Agregados_Total.Close()
            End If
            frm_Materiais_Agregados_Total = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher: toolbar buttons send these same keys, so mouse and keyboard take one
    ''' path. Each action fires only without Shift, and Handled stays False so the key still reaches
    ''' the focused control.
    ''' </summary>
    Private Sub frm_Materiais_Agregados_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then   ' Novo Registro
                e.Handled = False
                If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()        ' Campo Chave
                Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then ' Salvar Registro
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then         ' Imprimir Ficha
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then ' Editar Registro
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then    ' Excluir Registro
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then   ' Cancelar Registro
                e.Handled = False
                If txt_Produto_Generico.Enabled = True Then txt_Produto_Generico.Focus()        ' Campo Chave
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then    ' Informações Tabelas
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_AGREGADOS", "SEL_MATERIAIS_AGREGADOS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then   ' Sair Formulário
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Agregados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every character typed on the form is passed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this one with frm_Nome "CHAMOU_CADASTRO" and a pending code, only
    ''' Localizar runs, which loads header and grid itself; header alignment and maximizing are
    ''' skipped on that path.
    ''' </summary>
    Private Sub frm_Materiais_Agregados_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
                Exit Sub
            End If
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must load first because Novo(0) calls Controla_Botoes, which reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Materiais_Agregados_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The recordsets get their connection and client cursor here because the later Open
            ' calls pass no connection.
            With frm_Materiais_Agregados_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With frm_Materiais_Agregados_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The form always starts in new-record mode.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The close prompts are only shown to users with edit permission.
    ''' </summary>
    Private Sub frm_Materiais_Agregados_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Only users with edit permission are asked about unsaved data; in new or edit mode
            ' Yes saves, No discards, and Cancel keeps the form open.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3,
                              My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the discarded form is disposed right
                            ' away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' The close is blocked while any error icon remains, for example when the save
                ' chosen above failed validation; the No path cleared the icons first.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button translates its configured key code into a SendKeys name and sends it in
    ''' braces, so the form's KeyDown performs the action.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Novo)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Editar)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Excluir)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Imprimir)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Salvar)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Cancelar)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Ajuda)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_InfoTab)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Dim Tecla As String = Busca_Descricao_Tecla(Variaveis.Cd_Sair)
            SendKeys.Send("{" & Tecla & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the double-clicked row's item and remembers its index for reselection after the grid
    ''' reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Generico_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto_Generico.GotFocus
        ComFocus(Me, txt_Produto_Generico, "Código do Produto Genérico.", 1)
    End Sub
    Private Sub txt_Produto_Generico_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto_Generico.LostFocus
        SemFocus(Me, txt_Produto_Generico, 1)
    End Sub
    Private Sub txt_Produto_Generico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto_Generico.KeyPress
        ' Each typed character's code is passed through Numeros and replaced by the character it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Produto_Generico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto_Generico.KeyDown
        Try
            ' The configured search key opens the material lookup, the same as clicking its
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then   ' Procurar por novo campo
                btn_Produto_Generico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Requires a product code that exists in SEL_MATERIAIS and shows its description; only an
    ''' unknown numeric code holds focus in the field.
    ''' </summary>
    Private Sub txt_Produto_Generico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto_Generico.Validating
        Try
            If txt_Produto_Generico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "Código do Produto Genérico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto_Generico.Text = ""
            ElseIf txt_Produto_Generico.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Produto_Generico.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto Genérico."
                    Application.DoEvents()

                    Dim rsTmp_Pesq As New ADODB.Recordset
                    Dim Sql As String

                    With rsTmp_Pesq
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Val(txt_Produto_Generico.Text)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsTmp_Pesq, Sql)
                        Sql = String.Empty

                        ' An unknown code sets e.Cancel, which keeps focus in the field until it
                        ' is corrected.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Produto_Generico.Text = .Fields("DS_MATERIAL").Value
                            ' An empty message removes the error icon, so Gravar's error check
                            ' passes for this field.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rsTmp_Pesq = Nothing
                Else
                    lbl_Produto_Generico.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Generico, "Código do Produto Genérico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Generico_Click(sender As Object, e As EventArgs) Handles btn_Produto_Generico.Click
        Try
            ' Stores this form's name in frm_Nome before opening the material lookup.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Código do Material no Fornecedor.", 0)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the notes field asks to save, with No as the default button, so pressing Enter
        ' twice does not save.
        If e.KeyCode = Keys.Enter AndAlso MsgBox("Confirma Gravar o Item?",
                                                 MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                                 My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar(0)
        End If
    End Sub
    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        ' Each typed character is replaced by the result of Letras.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is only offered once the record has a numeric ID, that is, after it has been
        ' saved.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
