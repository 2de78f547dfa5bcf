' Edits the export detail rows stored in TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO for one item of the
' note open in frm_Outras_Notas and frm_Outras_Notas_Itens. Load reads the user's permissions and
' copies the header fields from those parent forms. It then fills the grid and calls Novo(0) to
' start a blank entry. Toolbar buttons only send keystrokes, so every action goes through the
' KeyDown handler, which calls Novo, Gravar, Alterar, Excluir or Cancelar. These share the
' TbImportacao recordset and the global Codigo_Pesquisado, which Localizar consumes to load a row
' before Controla_Botoes(4) snapshots the screen for change history. Get_Permissao_Usuario must
' run before any Controla_Botoes call, because every branch reads TbPermissoes fields.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.DBO


Public Class frm_Outras_Notas_Itens_Exportacao_Draw
    ''' <summary>
    ''' Shared recordset for the record on screen. Localizar closes it and reopens it on one row of
    ''' the SEL view. Gravar opens it empty only when it is closed, then writes through it with
    ''' AddNew/Update. Novo(2) closes it after a deletion.
    ''' </summary>
    Dim TbImportacao As New Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags
    ''' decide button states here and whether closing the form prompts to save.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index. It is set on double click and lowered by one after a deletion, and
    ''' Carrega_Grid_Itens uses it to reselect the row.
    ''' </summary>
    Dim Linha_Atual As Integer                          'Grid
    ''' <summary>
    ''' Screen snapshots for change history. A one-element array means no previous snapshot exists,
    ''' so Controla_Botoes(4) skips logging until a record has been loaded once.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Created in Load. Gravar uses it to look up the CFOP of the parent note item when the
    ''' declaration number is empty.
    ''' </summary>
    Private _outrasNotasServico As OutrasNotasServico

#Region "Configuração"

    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed index, so every form
    ''' using that list shows the same icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = CType(frm_Principal.img_Menus.Images(0), Image)
            btn_Editar.Image = CType(frm_Principal.img_Menus.Images(1), Image)
            btn_Excluir.Image = CType(frm_Principal.img_Menus.Images(2), Image)
            btn_Pesquisar.Image = CType(frm_Principal.img_Menus.Images(3), Image)
            btn_Imprimir.Image = CType(frm_Principal.img_Menus.Images(4), Image)
            btn_Salvar.Image = CType(frm_Principal.img_Menus.Images(5), Image)
            btn_Cancelar.Image = CType(frm_Principal.img_Menus.Images(6), Image)
            btn_Ajuda.Image = CType(frm_Principal.img_Menus.Images(7), Image)
            btn_Informacao.Image = CType(frm_Principal.img_Menus.Images(8), Image)
            btn_Sair.Image = CType(frm_Principal.img_Menus.Images(9), Image)
            btn_Historico_Alteracoes.Image = CType(frm_Principal.img_Menus.Images(96), Image)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state by mode: 1 clears the form for a new entry, 3 enters edit mode,
    ''' and 4 is the resting state after save, cancel, delete or locate. Any other value only
    ''' updates the status bar. Habilita_Campo(1) is paired with Salvar enabled and
    ''' Habilita_Campo(2) with Salvar disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'Sem uma ação de inclusão, exclusão ou alteração pode-se verificar apenas a consulta
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The user has no insert, delete or alter rights, so the form stays read-only
                ' whatever mode was asked for. Cancelar is left as it was.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Limpa

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resets both snapshots so a new entry's first save is not compared with
                        ' the values of the record shown before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Proposes the next CD_ITEM within this note and note item. Gravar
                        ' recomputes it on insert, so this value is only for display.
                        ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", ("CD_NOTA = " & Val(frm_Outras_Notas.lbl_Cod.Text) & " AND CD_ITEM_NF = " & Val(ed_Item_NF.Text)))
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'Alterar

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
                    ' Mode 4 also handles history: it takes the current screen values and logs
                    ' differences against the previous snapshot.
                    Case 4 'Salva, Cancela e Exclui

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
                        Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())
                        ' The log is written only when a previous snapshot exists (length greater
                        ' than 1, since ReDim(0) gives length 1). For example, the first Localizar
                        ' after a clear only stores the snapshot. An edit, save and reload then
                        ' logs the changed fields for lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' The current snapshot becomes the baseline for the next save or reload.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()

    End Sub
#End Region

#Region "Rotinas de DB"

    ''' <summary>
    ''' Refuses edits when the parent note's status is 2 or 99, which the message reports as
    ''' finalized or invoiced. It then enters edit mode only if Editar is enabled, so the Editar key
    ''' does nothing while already editing or without rights. A non-numeric status makes CDbl throw,
    ''' and Trata_Erros handles it.
    ''' </summary>
    Private Sub Alterar()
        Try
            If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & ed_Documento.Text & " FINALIZADA OU FATURADA." & Chr(13) & _
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For a saved record (numeric lbl_ID), reloads it from the database through Localizar, which
    ''' discards unsaved edits. For an unsaved entry, clears the screen and returns to mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Has two paths. A saved record is deleted by its composite key after confirmation, then the
    ''' remaining items are renumbered. An unsaved entry is only confirmed as abandoned. Both paths
    ''' end in Novo(2), which closes TbImportacao so the next Gravar does not write through a
    ''' position on the deleted row.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                ' DefaultButton2 makes "No" the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox("Confirma Exclusão da Declaração Número: " & txt_NrDeclaracao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Call Loading_Inicia(False)
                ' Deletes by CD_NOTA, CD_ITEM_NF and CD_ITEM taken from the screen fields, not by
                ' CD_ID.
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", ("(CD_NOTA = " & Val(ed_Nota.Text) & ") AND (CD_ITEM_NF = " & Val(ed_Item_NF.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")"))
                ' Moves the remembered grid row back by one so the reselection after the reload
                ' lands on the row before the deleted one.
                Linha_Atual -= 1
                ' Renumbers the remaining items from 1 and reloads the grid. For example, items 1,
                ' 2 and 3 with 2 deleted become 1 and 3, then 1 and 2.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Call Novo(2)
            If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates, then inserts or updates the row through TbImportacao. Afterwards it reloads the
    ''' record and the grid, so the screen always shows what was stored. It returns early when
    ''' Salvar is disabled, which makes the Salvar key harmless outside insert or edit mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            'Passar o Foco para o Botão de Salvar e Gravar
            SendKeys.Send("{TAB}")

            ' Formata campos
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' Valida Campos Obrigatórios
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "", ErrorIconAlignment.MiddleLeft)
            Dim nCfop As String
            If String.IsNullOrEmpty(txt_NrDeclaracao.Text) Then
                ' The declaration number is required only when it is empty and the note item's
                ' CFOP is one of the four codes listed. For any other CFOP an empty value is
                ' allowed and stored as NULL.
                nCfop = _outrasNotasServico.RetornaCfopDoItem(CInt(ed_Nota.Text), CInt(ed_Item_NF.Text))

                If nCfop = "7.127" OrElse nCfop = "7.211" OrElse nCfop = "3.127" OrElse nCfop = "3.211" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número Declaração (nDraw) é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Verifica se todos os campos foram preenchidos
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbImportacao
                Dim Txt_Sql As String
                ' A closed recordset means a new entry, or a save after Novo(2). It is opened with
                ' the filter CD_NOTA = 0 only to have a target for AddNew. The 2, 2 arguments are
                ' ADO's adOpenDynamic cursor and adLockPessimistic lock. When the recordset is
                ' already open after Localizar, it sits on the located row, so Update edits that
                ' row.
                If .State = ObjectStateEnum.adStateClosed Then
                    Txt_Sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO WHERE (CD_NOTA = 0)"
                    .Open(Txt_Sql, , 2, 2)
                    Txt_Sql = ""
                End If
                ' A non-numeric lbl_ID marks an insert. Creation user and date are set only here,
                ' and the item number is recalculated at save time so it follows the items already
                ' stored.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(4)
                    ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", ("CD_NOTA = " & Val(frm_Outras_Notas.lbl_Cod.Text) & " AND CD_ITEM_NF = " & CDbl(ed_Item_NF.Text)))
                End If
                ' Key and audit fields are written on every save, for both inserts and updates.
                .Fields("CD_NOTA").Value = ed_Nota.Text
                .Fields("CD_ITEM_NF").Value = ed_Item_NF.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                ' Blank text fields are stored as DBNull rather than as empty strings.
                If Trim(txt_NrDeclaracao.Text) <> "" Then
                    .Fields("NR_DRAW").Value = txt_NrDeclaracao.Text
                Else
                    .Fields("NR_DRAW").Value = System.DBNull.Value
                End If
                If Trim(txt_NrRegistro_Exportacao.Text) <> "" Then
                    .Fields("NR_NRE").Value = txt_NrRegistro_Exportacao.Text
                Else
                    .Fields("NR_NRE").Value = System.DBNull.Value
                End If
                If Trim(txt_NrChaveNFeRecebida.Text) <> "" Then
                    .Fields("NR_CHNFE").Value = txt_NrChaveNFeRecebida.Text
                Else
                    .Fields("NR_CHNFE").Value = System.DBNull.Value
                End If
                ' CDbl parses the formatted display text. The result is turned back into a string,
                ' and any comma is replaced by a dot. For example, where the decimal separator is
                ' a comma, "1.234,5000" becomes 1234.5, then "1234,5", then "1234.5".
                .Fields("NR_QUANTIDADE_EXPORTACAO").Value = Replace(CDbl(txt_VlFrete_NF.Text), ",", ".")
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert, the new identity is read into lbl_ID so later saves take the update
            ' path. Both branches reload through Localizar, which reopens TbImportacao on the SEL
            ' view and sets mode 4.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Funcoes.Busca_Identity("TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If
            Call Carrega_Grid_Itens()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Drops the pending AddNew or edit so the open recordset is not left in edit mode
            ' after a failed save. State 1 is adStateOpen.
            If TbImportacao.State = 1 AndAlso Not TbImportacao.BOF AndAlso Not TbImportacao.EOF Then TbImportacao.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose CD_ITEM is in the global Codigo_Pesquisado, within the current note and
    ''' note item. A value of 0 means nothing to load. The form is cleared first, and
    ''' Codigo_Pesquisado is reset to 0 after the query so a stale value is never reused.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbImportacao
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                Dim txt_Sql As String
                ' Reads the SEL view rather than the table because it also supplies DS_LOGIN and
                ' DS_LOGINAT for the user labels.
                txt_Sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_EXPORTACAO WHERE (CD_NOTA = " & Val(ed_Nota.Text) & ") AND (CD_ITEM_NF = " & Val(ed_Item_NF.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(txt_Sql, , 2, 2)
                Codigo_Pesquisado = 0
                txt_Sql = ""
                ' No match leaves the form cleared by Type_Cast, with buttons unchanged.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                ' Each column is checked before it is assigned, so NULL or invalid values leave
                ' the control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("NR_DRAW").Value) Then txt_NrDeclaracao.Text = .Fields("NR_DRAW").Value
                If Not IsDBNull(.Fields("NR_NRE").Value) Then txt_NrRegistro_Exportacao.Text = .Fields("NR_NRE").Value
                If Not IsDBNull(.Fields("NR_CHNFE").Value) Then txt_NrChaveNFeRecebida.Text = .Fields("NR_CHNFE").Value
                ' The quantity is assigned without a NULL check and then formatted to four
                ' decimals.
                txt_VlFrete_NF.Text = .Fields("NR_QUANTIDADE_EXPORTACAO").Value
                Call Formata_Campos()
            End With
            Call Loading_Fim(False)
            ' Mode 4 enables Novo and Editar according to rights, and takes the history snapshot
            ' of the loaded values.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank entry. With Comando 0 (key or Load) it runs only while Novo is enabled. If
    ''' Editar is disabled, meaning an entry is being typed, it offers to save first. Comando 2
    ''' (after Excluir) closes TbImportacao. Every path then clears the screen and sets mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbImportacao.State = ObjectStateEnum.adStateOpen Then TbImportacao.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Grid e Outros"

    ''' <summary>
    ''' Copies the note header and the note item from the parent forms. This must run before
    ''' Carrega_Grid_Itens and before any save, because the queries and keys read ed_Nota and
    ''' ed_Item_NF.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            ed_Produto.Text = frm_Outras_Notas_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_Outras_Notas_Itens.lbl_Produto.Text
            ed_Item_NF.Text = frm_Outras_Notas_Itens.ed_Item.Text
            st_Status.Text = "Pronto."
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to every export row of this note item, ordered by CD_ID. CD_NOTA here is
    ''' read from frm_Outras_Notas_Itens, not from ed_Nota.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DsPesquisa As New DataSet
            Dim BsPesquisa As New BindingSource
            Dim Txt_Sql As String = "SELECT * FROM dbo.SEL_NOTAS_EMITIDAS_ITENS_EXPORTACAO WHERE (CD_NOTA = " & Val(frm_Outras_Notas_Itens.ed_Nota.Text) & ") AND (CD_ITEM_NF = " & Val(ed_Item_NF.Text) & ") " & _
                                    "ORDER BY CD_ID"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Txt_Sql, DsPesquisa, "SEL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", 0)
            BsPesquisa.DataSource = DsPesquisa
            BsPesquisa.DataMember = DsPesquisa.Tables("SEL_NOTAS_EMITIDAS_ITENS_EXPORTACAO").TableName
            dgv_Detalhamento.DataSource = BsPesquisa
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ''Passar o item da Posição da Load, pela linha atual( -1 por posiçao 0 do grid) + 1 (proximo registro) 
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            Txt_Sql = ""
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers CD_ITEM as 1, 2, 3, and so on, in the current CD_ITEM order, with one UPDATE per
    ''' row matched by CD_ID, then reloads the grid. It uses its own client-side recordset, so
    ''' TbImportacao keeps its position.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbTotaliza As New Recordset
            Dim Txt_Sql As String
            With TbTotaliza
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Txt_Sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO WHERE (CD_NOTA = " & Val(ed_Nota.Text) & ") AND (CD_ITEM_NF = " & Val(ed_Item_NF.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTotaliza, Txt_Sql)
                Txt_Sql = ""
                If .RecordCount > 0 Then
                    Dim Nr_Item As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO SET CD_ITEM = " & Nr_Item & " WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                        Nr_Item = Nr_Item + 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            TbTotaliza = Nothing
            Call Carrega_Grid_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Stops the grid from adding a column for every view field, so only the designer-defined
    ''' columns are shown.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Closes both recordsets if they are open before the form is released.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Exportacao_Draw_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbImportacao.State = ObjectStateEnum.adStateOpen Then TbImportacao.Close()
            TbImportacao = Nothing
            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with alter rights. A disabled Editar means an entry is being typed, so
    ''' the user is asked to save. Cancel keeps the form open. Yes runs Gravar. No clears errors and
    ''' disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Exportacao_Draw_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Keeps the form open while validation errors remain, for example when Gravar
                ' stopped on the missing declaration number.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher: the configured keys from Variaveis are mapped to actions, and
    ''' the toolbar buttons reach the same code by sending these keys. e.Shift = 0 means the action
    ''' runs only when Shift is not held.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Exportacao_Draw_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the declaration field before Cancelar reloads or clears the
                ' screen.
                If txt_NrDeclaracao.Enabled = True Then txt_NrDeclaracao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_EXPORTACAO", "SEL_NOTAS_EMITIDAS_ITENS_EXPORTACAO")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Exportacao_Draw_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions come before anything that calls Controla_Botoes. The
    ''' recordset connection must be set before Gravar or Localizar opens it. The header must be
    ''' loaded before the grid query, and the service must exist before Novo(0) can trigger Gravar.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Exportacao_Draw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbImportacao.ActiveConnection = ConexaoBd.CnBanco
            TbImportacao.CursorLocation = CursorLocationEnum.adUseClient
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            _outrasNotasServico = New OutrasNotasServico(RepositorioBaseEmpresarial.ObterInstancia)
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the configured Novo key so the click takes the same KeyDown path as the
            ' keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before sending the search key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened from a registration screen with a code above 0, loads that item and
    ''' keeps the window size. Otherwise it maximizes the window. If the note is finalized or
    ''' invoiced (status 2 or 99), it loads item 1, since such a note cannot be edited here.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Exportacao_Draw_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            Me.WindowState = FormWindowState.Maximized

            If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then
                'faz pesquisa 
                Codigo_Pesquisado = 1
                Call Localizar()
            Else
                'não faz pesquisa
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Loads the clicked row by its CD_ITEM and remembers its index so the grid reselects
            ' it after later reloads.
            Codigo_Pesquisado = CType(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value, Long)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for saved records, and frm_Nome tells the log search which
        ' form called it.
        If IsNumeric(lbl_ID.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
    ''' <summary>
    ''' Keeps the quantity field numeric with four decimals. Non-numeric text becomes 0, and 1234.5
    ''' is shown as 1,234.5000 with the current culture's separators.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            'Formata valores
            If IsNumeric(txt_VlFrete_NF.Text) = False Then txt_VlFrete_NF.Text = 0
            txt_VlFrete_NF.Text = Format(CType(txt_VlFrete_NF.Text, Double), "#,####0.0000")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrChaveNFeRecebida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrChaveNFeRecebida.GotFocus
        Call ComFocus(Me, txt_NrChaveNFeRecebida, "Número da Declaração.", 0)
    End Sub

    Private Sub txt_NrChaveNFeRecebida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrChaveNFeRecebida.LostFocus
        Call SemFocus(Me, txt_NrChaveNFeRecebida, 1)
    End Sub

    Private Sub txt_NrChaveNFeRecebida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrChaveNFeRecebida.KeyPress
        ' Numeros receives the key's character code and returns the code to use instead, which
        ' filters what can be typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDeclaracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.GotFocus
        Call ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)
    End Sub

    Private Sub txt_NrDeclaracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.LostFocus
        Call SemFocus(Me, txt_NrDeclaracao, 1)
    End Sub

    Private Sub txt_NrDeclaracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrRegistro_Exportacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRegistro_Exportacao.GotFocus
        Call ComFocus(Me, txt_NrRegistro_Exportacao, "Número Registro de Exportação.", 0)
    End Sub

    Private Sub txt_NrRegistro_Exportacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRegistro_Exportacao.LostFocus
        Call SemFocus(Me, txt_NrRegistro_Exportacao, 1)
    End Sub

    Private Sub txt_NrRegistro_Exportacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRegistro_Exportacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_VlFrete_NF_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete.", 0)
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' NumerosD also receives the current text of the active control along with the typed
        ' character code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF, 1)
        ' Reformats the quantity whenever the field loses focus, so the saved and displayed value
        ' stays in one format.
        Call Formata_Campos()
    End Sub
End Class
