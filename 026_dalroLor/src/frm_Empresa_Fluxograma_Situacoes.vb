' Maintains the status codes linked to the company open in frm_Empresa, one row per item in
' TBL_EMPRESAS_FLUXOGRAMA_SITUACOES. Most toolbar buttons do not act directly: they send the key
' stored in a Cd_* variable through SendKeys, and the form's KeyDown handler routes that key to
' Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or Close. Load reads the user's permission
' row into TbPermissoes before anything else, because Controla_Botoes consults it on every mode
' change. Gravar and Localizar share the TbFluxograma recordset, and Localizar is the path that
' refills the fields and returns the buttons to view mode after a save, cancel or grid pick.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Mivorio.Empresarial.Bibliotecas
Imports dalroLor.Criptografia
Imports Mivorio.Empresarial.BD
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports MRG.Controls.UI

Public Class frm_Empresa_Fluxograma_Situacoes

    ''' <summary>
    ''' Shared by Localizar, which opens it on the SEL_ view for one item, and Gravar, which writes
    ''' through it. Gravar opens it on the base table only when it is closed. Load sets its
    ''' connection and client-side cursor, so both methods depend on Load having run.
    ''' </summary>
    Private TbFluxograma As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags drive the button states, the save prompts and the close prompt, and
    ''' FormClosed releases it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item. Carrega_Grid_Itens reselects it after a
    ''' reload, and Excluir lowers it by one so the selection moves up after a delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots used for change history: Controla_Botoes(4) compares the current snapshot
    ''' with the previous one, and a one-element array means no baseline has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Reads this form's permission row for the current user and adds a read-only suffix to the
    ''' caption when none of the three flags is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount usable on
                ' the opened recordset.
                .CursorLocation = 3
            End With
            Dim sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, sSql)
            sSql = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed position, so
    ''' reordering that list changes which icon each button shows. Position 3 is not used here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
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
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button states for a mode and, in view mode, records the change history. A
    ''' user with none of the three permissions is locked to read-only no matter what Comando asks
    ''' for, and values other than 1, 3 and 4 change no buttons.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            ' Em comando, os numeros inteiros representam..        
            ' 1 - Novo
            ' 3 - Editar
            ' 4 - Excluir , Cancelar , Visualizar e Localizar e FormActive        

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 2 on the read-only paths and with 1 wherever the
                ' fields must accept input.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                ' The jump skips the whole mode switch, including the history snapshot taken in
                ' mode 4, but still resets the status text.
                GoTo Pula_DaqUi
            End If

            Select Case Comando
                Case 1
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)

                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Clearing both snapshots makes the first view after a new record store only a
                    ' baseline. Without this, that view would log a diff against the record viewed
                    ' earlier.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' Focus is tried only when the field is enabled, which depends on the
                    ' Habilita_Campo call just made.
                    If txt_Status_Situacao.Enabled = True Then txt_Status_Situacao.Focus()

                    ' Proposes the item number for the new row from CD_ITEM within the company
                    ' whose code frm_Empresa shows, so frm_Empresa must still be open.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & frm_Empresa.lbl_Cod.Text)

                    frm_Principal.ErrorProvider.Clear()

                    Exit Select
                Case 3
                    ' Without alter permission, an edit request leaves every button and field as
                    ' it was.
                    If TbPermissoes.Fields("X_ALTERAR").Value <> True Then
                        Exit Select
                    End If

                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False

                    If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                        btn_Excluir.Enabled = True
                    Else
                        btn_Excluir.Enabled = False
                    End If

                    btn_Cancelar.Enabled = True
                    Exit Select
                Case 4
                    ' View mode: fields locked, Save, Delete and Cancel off, and New and Edit
                    ' follow their permissions.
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

                    ' Example: after an item is viewed, Anterior holds its values. Editing and
                    ' saving ends in Localizar, which calls mode 4 again, so Atual holds the new
                    ' values and the pair is passed to Grava_Vetor_Dados_Tela under the record's
                    ' CD_ID.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next view-mode pass, so
                    ' each pass compares only against the previous one.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

Pula_DaqUi:

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record is stored before printing. A new record is saved first and printing
    ''' stops if it still has no ID. An existing record being edited, which shows as Edit disabled,
    ''' prompts for a save when the user may alter it.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                ' Gravar returns early on any validation failure and leaves lbl_ID non-numeric,
                ' which is what stops the report here.
                If Not IsNumeric(lbl_ID.Text) Then Return
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True And
                   btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio must be set before Centra_Relatorio runs; it limits the report
            ' to the company in ed_Empresa.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_EMPRESA} = " & ed_Empresa.Text

            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The guard on btn_Editar makes the keyboard shortcut obey the same state as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If txt_Status_Situacao.Enabled = True Then txt_Status_Situacao.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For a stored record, reloads it from the database through Localizar, which discards the
    ''' unsaved edits. For a new one, clears the form and restarts new-record mode.
    ''' Codigo_Pesquisado is the shared hand-off that Localizar reads and then zeroes.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the stored item, after a confirmation that defaults to No, or abandons an unsaved
    ''' one. In both cases the grid is reloaded and the form starts a new record through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & lbl_Status_Situacao.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)
                ' The row is identified by company and item number, not by CD_ID.
                Call Deleta_Dados("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "(CD_EMPRESA = " & Val(ed_Empresa.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Example: deleting the row at index 3 reselects index 2 after the reload. At
                ' index 1 or 0 the value drops to 0 or -1, and Carrega_Grid_Itens then skips
                ' reselection.
                Linha_Atual -= 1
                ' Renumbers the remaining items from 1 so the deleted number leaves no gap.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Grid_Itens()
            ' Novo(2) also closes TbFluxograma, so the next save reopens it on the base table
            ' instead of writing through a recordset positioned on the deleted row.
            Call Novo(2)

            If txt_Status_Situacao.Enabled = True Then txt_Status_Situacao.Focus()
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the status, writes the row through TbFluxograma, then reloads it through Localizar
    ''' and refreshes the grid. Any failed check exits before the database is touched.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke so focus leaves the field currently being edited.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Not IsNumeric(txt_Status_Situacao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' For a new record lbl_ID is not numeric, so Val gives 0 and the CD_ID filter excludes
            ' nothing. Example: status 5 already on item 2 of this company blocks a new item with
            ' status 5.
            If IsNumeric(txt_Status_Situacao.Text) Then
                ' Duplicate status is checked on insert and on edit. An edited row (CD_ID = lbl_ID)
                ' is not counted, so it is not blocked by its own status.
                If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Val(ed_Empresa.Text) & " AND CD_STATUS = " & txt_Status_Situacao.Text & " AND CD_ID <> " & Val(lbl_ID.Text)) > 0 Then
                    MsgBox("O Status Solicitado já esta vinculado para a Empresa Atual.", vbExclamation, My.Application.Info.Title)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código do Status já esta vinculado para a Empresa Atual.", ErrorIconAlignment.MiddleLeft)
                    txt_Status_Situacao.Focus()
                    Exit Sub
                End If
            End If
            ' Any error icon still on the form, including one set by the status Validating
            ' handler, blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbFluxograma
                ' State 0 means closed. The query on company 0 only gives AddNew the table's
                ' column layout; it is opened with cursor type 2 and lock type 2 so rows can be
                ' added and updated.
                If .State = 0 Then
                    Dim sSql = "SELECT * FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE (CD_EMPRESA = 0)"
                    .Open(sSql, , 2, 2)
                    sSql = String.Empty
                End If

                ' A new record adds a row and stamps its creator. Otherwise the update goes to the
                ' current row, which is the one Localizar left loaded.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_EMPRESA").Value = ed_Empresa.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = txt_Status_Situacao.Text
                ' The update time comes from the database server through Busca_DataHora_Servidor,
                ' not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the saved item through Localizar, which also switches back to
            ' view mode and runs the history comparison. A new row first fetches its generated ID
            ' so lbl_ID becomes numeric.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()

            ' When the X_Novo_Registro_Item preference is on, sending the New key after a save
            ' starts the next entry.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure, pending AddNew or field changes are cancelled only when the recordset is
            ' open and on a row, so a later save does not carry them.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado for the company shown by frm_Empresa. A
    ''' value of 0 means nothing to load. A missing item still switches the form to view mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim sSql As String
            With TbFluxograma
                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' it is closed first.
                If .State = 1 Then .Close()

                sSql = "SELECT * FROM DBO.SEL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE (CD_EMPRESA = " & frm_Empresa.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(sSql, , 2, 2)
                ' Zeroed right after use so a later call, for example from Shown, does not reload
                ' a stale item.
                Codigo_Pesquisado = 0
                sSql = String.Empty
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each value is copied only when it is numeric, a date or not null, so a NULL
                ' column leaves the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then txt_Status_Situacao.Text = .Fields("CD_STATUS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value

            End With

            ' The company header is refilled from frm_Empresa before the buttons switch to view
            ' mode.
            Call Carrega_Dados_Cabecalho()
            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' novo(0) = O click no botão NOVO desenha a tela para um NOVO registro 
            ' novo(1) = Da rotina de gravação para Gravar e descarregar Form
            ' novo(2) = Instrução nova após a exclusão descarrega Form

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only command 0 is guarded by btn_Novo and offers to save a record still being
            ' edited, which shows as Edit disabled.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' After a delete, the shared recordset is closed so the next Gravar opens a fresh one
            ' on the base table.
            If Comando = 2 Then If TbFluxograma.State = 1 Then TbFluxograma.Close()

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the company code and name from frm_Empresa; ed_Empresa feeds the delete, grid,
    ''' renumbering and save queries.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Empresa.Text = frm_Empresa.lbl_Cod.Text
            lbl_Empresa.Text = frm_Empresa.txt_Empresa.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads every item of the company, ordered by CD_ITEM, into a DataSet through
    ''' Set_Data_Pesquisa and binds it to the grid through a BindingSource.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim tabela As New DataSet
            Dim source As New BindingSource()

            Dim sSql As String = "SELECT * FROM DBO.SEL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE (CD_EMPRESA = " & Val(ed_Empresa.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(sSql, tabela, "SEL_EMPRESAS_FLUXOGRAMA_SITUACOES", 0)

            source.DataSource = tabela
            source.DataMember = tabela.Tables("SEL_EMPRESAS_FLUXOGRAMA_SITUACOES").TableName
            dgv_Detalhamento.DataSource = source
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is the default selection, so reselection only happens for a remembered
                ' index above 0.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            sSql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the company's items to 1..n in their current order. Example: items 1, 3, 4 become
    ''' 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbTemp As New ADODB.Recordset
            With TbTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Dim sSql = "SELECT * FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE (CD_EMPRESA = " & Val(ed_Empresa.Text) & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTemp, sSql)
            sSql = String.Empty

            If TbTemp.RecordCount > 0 Then
                Dim Linha As Integer = 1
                TbTemp.MoveFirst()
                ' Rows are read once, in ascending order, before any update. The k-th row's number
                ' is at least k, and any other row numbered k comes earlier and has already moved,
                ' so each UPDATE targets exactly one row and no two rows ever share a number.
                Do Until TbTemp.EOF = True
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES SET CD_ITEM = " & Linha & " WHERE (CD_EMPRESA = " & Val(ed_Empresa.Text) & ") AND (CD_ITEM = " & TbTemp.Fields("CD_ITEM").Value & ")")
                    Linha += 1
                    TbTemp.MoveNext()
                Loop
            End If

            TbTemp.Close()
            TbTemp = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment for the first three grid columns, then stops the grid from generating
    ''' columns so the later binding keeps the designed ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes and releases both recordsets, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Situacoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Maps each configured key, pressed without Shift, to its action. This is the handler every
    ''' toolbar button reaches through SendKeys. e.Handled stays False, so the key is not marked as
    ''' consumed.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Situacoes_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Status_Situacao.Enabled = True Then txt_Status_Situacao.Focus()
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
                If txt_Status_Situacao.Enabled = True Then txt_Status_Situacao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "SEL_EMPRESAS_FLUXOGRAMA_SITUACOES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every character typed on the form passes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Situacoes_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When opened from another screen (frm_Nome = CHAMOU_CADASTRO) with a pending item code, only
    ''' that item is loaded and the header, grid and maximize steps are skipped.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Situacoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must be read first, because Novo(0) at the end calls Controla_Botoes, which
    ''' reads TbPermissoes. The recordset also needs its connection before any Open.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Situacoes_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbFluxograma
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Applies only to users with alter permission. If a record is still being edited (Edit
    ''' disabled), the user can save, discard or cancel the close. Discarding disposes the form when
    ''' the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Empresa_Fluxograma_Situacoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Runs after Yes or No, and also when nothing was being edited. The close stays
                ' blocked while Verifica_ErrorProvider reports an error, for example after a Yes
                ' whose Gravar stopped at validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Passes this field and its help text to ComFocus when it gains focus; SemFocus is called when
    ''' it loses focus.
    ''' </summary>
    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        Call ComFocus(Me, txt_Status_Situacao, "Código do Status.", 0)
    End Sub
    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        Call SemFocus(Me, txt_Status_Situacao, 1)
    End Sub
    Private Sub txt_Status_Situacao_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' The search key on the status field opens the same search as the status button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Status_Situacao_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks the status code and shows its description. An empty field or a non-numeric code sets
    ''' the error icon. An unknown code also sets e.Cancel, which keeps focus in the field. A found
    ''' code clears the icon by passing an empty message.
    ''' </summary>
    Private Sub txt_Status_Situacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            If txt_Status_Situacao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status_Situacao.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, validation is skipped.
            If txt_Status_Situacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim Tb_Temp As New ADODB.Recordset
                With Tb_Temp
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                ' Status codes and their descriptions come from TBL_STATUS_ORDEM_SERVICO.
                Dim sSql As String = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, sSql)
                sSql = String.Empty

                If Tb_Temp.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status_Situacao.Text = Tb_Temp.Fields("DS_STATUS").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tb_Temp.Close()

                Tb_Temp = Nothing
            Else
                lbl_Status_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome tells the shared search form which screen called it before the status list opens.
    ''' </summary>
    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Ordem_Servico", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Toolbar buttons send their configured key instead of calling the action, so clicks and
    ''' shortcuts go through the same KeyDown handler and its guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the item number and row index of the clicked row and loads that item. Linha_Atual
    ''' keeps the index so the grid can reselect that row after a later reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Codigo_Pesquisado is an item number within the company, not a CD_ID.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History opens only for a stored record, one with a numeric ID, and frm_Nome tells the log
    ''' search which screen asked.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
