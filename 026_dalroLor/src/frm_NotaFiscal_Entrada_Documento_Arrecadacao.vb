' Edits the collection-document items attached to one incoming invoice entry, whose code and
' header are copied from the open frm_NotaFiscal_Entrada form. Load reads permissions and company
' flags and starts a blank item. Shown binds a grid listing all items of the entry, and loads one
' item when the form is opened from a search or for entries with status 2 or 99. The New, Save,
' Print, Edit, Delete, Cancel, table-info and Exit toolbar buttons resend their configured keys,
' so each of those actions runs through the KeyDown dispatcher. Saves and lookups share the
' TbNFEntradaItens recordset, and Controla_Botoes sets the editable state and records screen
' changes after each load.
Imports ADODB
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing.Printing
Public Class frm_NotaFiscal_Entrada_Documento_Arrecadacao
    ''' <summary>
    ''' Holds the current item row. Localizar opens it on the view row of the chosen item with a
    ''' pessimistic lock. Gravar opens it on its insert query when it is closed, so AddNew has
    ''' columns to fill. Novo(2) closes it so the next save starts a fresh insert.
    ''' </summary>
    Dim TbNFEntradaItens As New ADODB.Recordset
    Dim TbNFEntrada_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario on Load. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read by Controla_Botoes, Relatorio and
    ''' FormClosing, so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the item last opened by double-click. Carrega_Grid_Itens reselects it
    ''' after each reload, and Excluir lowers it by one. A value below 0 skips reselection.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' First visible grid row, saved on double-click and restored after reloads so the list does
    ''' not jump back to the top.
    ''' </summary>
    Dim iTopRow As Integer

    ''' <summary>
    ''' Set to 1 or 0 from company settings by Carrega_Configuracoes_Empresa.
    ''' </summary>
    Dim Usa_Controle_por_Lote As Byte
    Dim Usa_Controle_por_Almoxarifado As Byte
    Dim Usa_Controle_Natureza_Estoque As Byte

    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(4) captures the screen after each load,
    ''' compares it with the previous snapshot when one exists, then keeps it as the previous one. A
    ''' single-element array marks that there is no prior snapshot.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens this form's permission row for the current user into TbPermissoes. When include,
    ''' delete and change are all denied, it appends a read-only tag to the window caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread; the
            ' same pattern recurs throughout the form.
            Application.DoEvents()

            Dim Cmd_Select As String
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Cmd_Select = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Cmd_Select)
                Cmd_Select = System.String.Empty

                ' Uses the same all-denied test that Controla_Botoes applies to put the whole form
                ' in read-only mode.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Images are taken by fixed index from the main form's shared menu image list, so
            ' reordering that list changes the icons here.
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
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state for a mode: 1 after Novo, 3 for Alterar and 4 after Localizar. A
    ''' user with none of the include, change or delete rights gets the read-only branch whatever
    ''' the mode. In that case no change-log snapshot is taken either.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo()
                        ' Even in new mode, the include right decides whether the fields are
                        ' editable and whether Save and Delete are offered.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clears both snapshots, so the first load after a new item (with Anterior
                        ' back at one element) writes no change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ed_Item.Text = ""
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Estado.Enabled = True Then txt_Estado.Focus()
                        ' The header is reloaded here because saves, the grid query, deletes and
                        ' the report take their entry code from ed_Entrada.
                        Formata_Campos()

                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar()
                        '--------------------------------------------
                        'Habilita Campos que podem ser Alterados
                        '--------------------------------------------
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
                    Case 4 'Localizar()
                        '--------------------------------------------
                        'Desabilita campos que não podem ser Alterados
                        '--------------------------------------------
                        Habilita_Campo(2, Me)
                        ' This is the browse state after a load. New and Edit follow the user's
                        ' rights, while Save, Delete and Cancel stay off until Alterar or Novo
                        ' switches mode.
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

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()


                        '---------------------------
                        'Captura o Estado Atual da Tela para o Vetor de Dados
                        '---------------------------

                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        '--------------------------
                        'Compara o estado Atual com o Estago Anterior e Grava Log de Bug
                        '--------------------------
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Example: opening an item from the grid for the first time leaves
                            ' Anterior at one element, so nothing is logged. After Alterar and
                            ' Gravar, Localizar reaches here again with Anterior holding the
                            ' screen before the edit. Both snapshots then go to
                            ' Grava_Vetor_Dados_Tela with the row ID from lbl_ID. Any mode-4 load
                            ' is compared with the previous load, including a switch to another
                            ' item.
                            Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If


                        '--------------------------
                        'Joga Estado Atual para o Estado Anterior
                        '--------------------------
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the entry's collection documents. An unsaved item is saved first, and printing stops
    ''' if that did not produce a numeric ID, for example when validation failed or Save is
    ''' disabled. For a user with the change right, a stored item still in edit mode (Edit disabled)
    ''' gets an offer to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)

                If Not (IsNumeric(lbl_ID.Text)) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter selects by entry code, so every item of the entry is printed, not
            ' only the one on screen. Val turns an empty code into 0.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO.CD_ENTRADA} = " & Val(ed_Entrada.Text)

            Call Centra_Relatorio("rel_NotaFiscal_Entrada_Documento_Arrecadacao.lay", "DADOS DA NOTA FISCAL DE ENTRADA - DOC. ARRECAD..", "Relatório de Nota Fiscal de Entrada - Documento Arrecadação", New Opcoes_Relatorio(True, True), "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the loaded item to edit mode. Edit is disabled while already editing, for a new
    ''' item and without the change right, and in those cases the call does nothing.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_Estado.Enabled = True Then txt_Estado.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards unsaved changes. A stored item (numeric ID) is reread from the database by its item
    ''' number, while a new one is cleared and put back in new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' ed_Item still holds the loaded row's item number, which Localizar pairs with the
                ' entry code as its search key.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded item after a confirmation that defaults to No, then renumbers the
    ''' remaining items. For an unsaved item it only asks whether to drop it. Both paths reload the
    ''' grid and end in Novo(2), which starts a blank item or, for status 2 or 99 entries, shows
    ''' item 1.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO", "(CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Keeps the grid selection on the row above the deleted one. Deleting the first
                ' row gives -1, which Carrega_Grid_Itens treats as no selection.
                Linha_Atual = Linha_Atual - 1

                ' Renumbering runs after the delete so the gap left by the removed item is closed
                ' before the grid reloads.
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Totais_Itens()

            Call Novo(2)
            If txt_Estado.Enabled = True Then
                txt_Estado.Focus()
            End If
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the required fields, then inserts or updates the row through TbNFEntradaItens and
    ''' reloads it. Nothing happens while Save is disabled, which covers the browse and read-only
    ''' states.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The TAB moves focus off the field being typed in. Formata_Campos then normalises the
            ' value field so the CDbl calls below receive numeric text.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check marks its field on the shared ErrorProvider. The marks are tested
            ' together further down, so all problems show at once instead of one per attempt.
            If Not (IsNumeric(txt_Estado.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsNumeric(txt_OBSSped.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Código da Informação Complementar é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsDate(txt_DtVencimento.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsDate(txt_DtPagamento.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtPagamento, "Data de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Example: an empty value becomes a formatted zero in Formata_Campos, so CDbl gives 0
            ' and the field is flagged.
            If CDbl(txt_VlDocumento.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDocumento, "O Valor do Documento deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When Verifica_ErrorProvider returns True, error marks remain on this form, including
            ' any left by the Validating handlers. The save stops and Seta_Foco_Erro moves the
            ' focus to a marked field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Call Loading_Inicia(False)

                ' A closed recordset (State 0) is opened on a query filtered by CD_ENTRADA = 0
                ' with a dynamic, pessimistic cursor, so it carries the table's columns and
                ' accepts AddNew.
                If TbNFEntradaItens.State = 0 Then
                    Dim Cmd_Select As String

                    Cmd_Select = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO WHERE (CD_ENTRADA = 0)"

                    TbNFEntradaItens.Open(Cmd_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Cmd_Select = System.String.Empty
                End If

                ' No numeric ID means a new item. A row is added, the creating user is stamped
                ' only here, and the item number comes from Busca_MaxItem over the parent entry's
                ' items. The entry code is read from the parent form, the same value
                ' Carrega_Dados_Cabecalho copies into ed_Entrada.
                If Not IsNumeric(lbl_ID.Text) Then
                    'Novo Cadastro
                    TbNFEntradaItens.AddNew()

                    TbNFEntradaItens.Fields("CD_USUARIO").Value = Codigo_Usuario

                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO", "CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)
                End If

                ' For a stored item these assignments change the row Localizar opened, so the
                ' recordset must still be positioned on that row.
                TbNFEntradaItens.Fields("CD_ENTRADA").Value = ed_Entrada.Text
                TbNFEntradaItens.Fields("CD_ITEM").Value = ed_Item.Text
                TbNFEntradaItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                TbNFEntradaItens.Fields("DS_MODELO").Value = cmb_Modelo.Text
                TbNFEntradaItens.Fields("CD_ESTADO").Value = txt_Estado.Text
                TbNFEntradaItens.Fields("CD_OBSERVACAO_SPED").Value = txt_OBSSped.Text
                TbNFEntradaItens.Fields("VL_DOCUMENTO").Value = CDbl(txt_VlDocumento.Text)
                TbNFEntradaItens.Fields("DT_VENCIMENTO").Value = txt_DtVencimento.Text
                TbNFEntradaItens.Fields("DT_PAGAMENTO").Value = txt_DtPagamento.Text

                ' Blank optional texts are stored as NULL, not as empty strings. Localizar only
                ' copies these columns back when they are not NULL.
                If Trim(txt_Complemento.Text) <> "" Then
                    TbNFEntradaItens.Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
                Else
                    TbNFEntradaItens.Fields("DS_COMPLEMENTO").Value = System.DBNull.Value
                End If

                If Trim(txt_NrDocumento.Text) <> "" Then
                    TbNFEntradaItens.Fields("NR_DOCUMENTO").Value = txt_NrDocumento.Text
                Else
                    TbNFEntradaItens.Fields("NR_DOCUMENTO").Value = System.DBNull.Value
                End If

                If Trim(txt_Autenticacao_Bancaria.Text) <> "" Then
                    TbNFEntradaItens.Fields("DS_AUTENTICACAO_BANCARIA").Value = txt_Autenticacao_Bancaria.Text
                Else
                    TbNFEntradaItens.Fields("DS_AUTENTICACAO_BANCARIA").Value = System.DBNull.Value
                End If

                ' The update time comes from the server through Busca_DataHora_Servidor, not from
                ' the local clock.
                TbNFEntradaItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                TbNFEntradaItens.Update()

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                Application.DoEvents()

                ' Both branches reload the saved item by number, so the screen shows the stored
                ' values and Controla_Botoes(4) returns the form to browse state and records the
                ' change log. A new item first gets its identity into lbl_ID.
                If Not IsNumeric(lbl_ID.Text) Then
                    'Carrega Último Lançamento para Alteração
                    lbl_ID.Text = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO")
                    Codigo_Pesquisado = ed_Item.Text
                    Call Localizar()
                Else
                    Codigo_Pesquisado = ed_Item.Text
                    Call Localizar()
                End If

                ' This grid reload also ends the loading indicator started above, through
                ' Carrega_Grid_Itens.
                Call Carrega_Totais_Itens()

                st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            ' On failure, a pending AddNew or edit is cancelled when the recordset is open and on
            ' a row, so the next save does not carry half-set fields.
            If TbNFEntradaItens.State = 1 AndAlso Not TbNFEntradaItens.BOF AndAlso Not TbNFEntradaItens.EOF Then TbNFEntradaItens.CancelUpdate()
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one item of the current entry into the form, taking the item number from the shared
    ''' Codigo_Pesquisado; a zero code does nothing. Callers in this form set Codigo_Pesquisado just
    ''' before calling, or check that it is above 0.
    ''' </summary>
    Private Sub Localizar()
        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast(Me) runs before the fields are filled. Any field whose column is NULL
            ' keeps what Type_Cast set, not what the previous item showed.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFEntradaItens

                ' The recordset may still be open on the previous item or on the insert query, so
                ' it is closed before reopening.
                If .State = 1 Then .Close()

                Dim Cmd_Select As String

                ' The entry code here comes from the parent form, while Gravar and Excluir use
                ' ed_Entrada. Both hold the same value once Carrega_Dados_Cabecalho has run.
                Cmd_Select = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO WHERE (CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                .Open(Cmd_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = Nothing

                Cmd_Select = System.String.Empty

                ' Each column is copied only when it holds a usable value (numeric, a date or
                ' non-NULL), so NULL columns never reach a text box.
                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_ESTADO").Value) Then txt_Estado.Text = .Fields("CD_ESTADO").Value
                    If IsNumeric(.Fields("CD_OBSERVACAO_SPED").Value) Then txt_OBSSped.Text = .Fields("CD_OBSERVACAO_SPED").Value
                    If IsNumeric(.Fields("VL_DOCUMENTO").Value) Then txt_VlDocumento.Text = .Fields("VL_DOCUMENTO").Value

                    If (Not IsDBNull(.Fields("DS_COMPLEMENTO").Value)) Then txt_Complemento.Text = .Fields("DS_COMPLEMENTO").Value

                    If (Not IsDBNull(.Fields("NR_DOCUMENTO").Value)) Then txt_NrDocumento.Text = .Fields("NR_DOCUMENTO").Value

                    If (Not IsDBNull(.Fields("DS_AUTENTICACAO_BANCARIA").Value)) Then txt_Autenticacao_Bancaria.Text = .Fields("DS_AUTENTICACAO_BANCARIA").Value

                    If (Not IsDBNull(.Fields("DS_MODELO").Value)) Then cmb_Modelo.Text = .Fields("DS_MODELO").Value

                    If (IsDate(.Fields("DT_VENCIMENTO").Value)) Then txt_DtVencimento.Text = .Fields("DT_VENCIMENTO").Value
                    If (IsDate(.Fields("DT_PAGAMENTO").Value)) Then txt_DtPagamento.Text = .Fields("DT_PAGAMENTO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If (Not IsDBNull(.Fields("DS_LOGIN").Value)) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If (Not IsDBNull(.Fields("DS_LOGINAT").Value)) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    ' State and UF are joined as name/UF, the same form txt_Estado_Validating
                    ' builds for the label.
                    If (Not IsDBNull(.Fields("DS_ESTADO").Value)) Then lbl_Estado.Text = .Fields("DS_ESTADO").Value & "/" & .Fields("DS_UF").Value
                    If (Not IsDBNull(.Fields("DS_OBSERVACAO_SPED").Value)) Then lbl_OBSSped.Text = .Fields("DS_OBSERVACAO_SPED").Value

                Else
                    ' No matching row: the screen stays as Type_Cast left it and browse state is
                    ' set. The loading indicator is ended here because the grid reload that
                    ' normally ends it is skipped.
                    Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            End With

            ' The Validating handlers skip work when a field's text equals txt_DescCampo.
            ' Recording the focused field's freshly loaded text keeps that field from rerunning
            ' its lookup when it is left unchanged.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' Mode 4 is set last, after every field and the header are filled, so the change-log
            ' snapshot captures the fully loaded screen.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a blank item. Comando 0 comes from the New key or Load; it is ignored while New is
    ''' disabled and offers to save first when the form is editing. Comando 2 comes from Excluir and
    ''' closes the item recordset so the next save inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' A parent entry with status 2 or 99 takes no new items here. For those statuses,
            ' Shown loads item 1 for viewing instead, and so does a delete (Comando 2).
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                If Comando = 2 Then Codigo_Pesquisado = 1 : Call Localizar()
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' Edit is disabled in edit mode, for a new unsaved item and in read-only mode. The
                ' prompt appears in all three, though Gravar returns at once when Save is
                ' disabled.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            With TbNFEntradaItens
                If Comando = 2 Then
                    ' After a delete the recordset still points at the removed row. Closing it
                    ' makes Gravar reopen on its insert query, since State becomes 0.
                    If .State = 1 Then .Close()
                End If

                ' Order matters: clear, format, then mode 1. Controla_Botoes(1) formats again and
                ' reloads the entry header after the fields have been cleared.
                Call Type_Cast(Me)
                Formata_Campos()

                Call Controla_Botoes(1)
                st_Status.Text = "Pronto."

            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies header values from frm_NotaFiscal_Entrada into the ed_ and lbl_ fields. The
    ''' ed_Entrada set here is the key for the grid query, saves, deletes, renumbering and the
    ''' report.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text

            ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid and reformats the value field. It is called after every save, delete and
    ''' load.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalises txt_VlDocumento. Non-numeric text, including empty, becomes 0, and the result is
    ''' rewritten with the Standard named format, which gives thousands separators and two decimals
    ''' in the current culture. For example, 1234.5 becomes 1,234.50 under an English culture.
    ''' Gravar and the Validating handler rely on this before calling CDbl.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            If Not (IsNumeric(txt_VlDocumento.Text)) Then
                txt_VlDocumento.Text = 0
            End If
            txt_VlDocumento.Text = Format(txt_VlDocumento.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to every item of the entry in ed_Entrada, ordered by item number, through a
    ''' new DataSet on each call. It then restores the row and scroll position saved in Linha_Atual
    ''' and iTopRow.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim DS_Pesquisa As New DataSet
            Dim BS_Pesquisa As New BindingSource

            Dim Cmd_Select As String

            Cmd_Select = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Cmd_Select, DS_Pesquisa, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO", 0)

            BS_Pesquisa.DataSource = DS_Pesquisa
            BS_Pesquisa.DataMember = DS_Pesquisa.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO").TableName()

            dgv_Detalhamento.DataSource = BS_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' Selection is restored only for Linha_Atual 0 or above. Before any
                    ' double-click Linha_Atual is 0, so the first row gets selected.
                    If Linha_Atual >= 0 Then
                        dgv_Detalhamento.Rows.Item(0).Selected = False
                        dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True
                        dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
                        dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                    End If
                End If

                dgv_Detalhamento.Focus()
            End If

            ' Ends the loading indicator started by Localizar, Gravar or Excluir before the grid
            ' reload.
            Call Loading_Fim(False)

            Cmd_Select = System.String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the entry's items to 1, 2, 3 and so on, keeping their current CD_ITEM order.
    ''' Example: items 1, 2 and 3 with item 2 deleted leave 1 and 3; the loop sets item 1 to 1 and
    ''' item 3 to 2.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItens As New ADODB.Recordset
            Dim CnAtualiza As ADODB.Connection

            Dim Cmd_Select As String

            ' The rows are read into a client-side recordset before any update, so the loop walks
            ' the old numbers while the UPDATEs change the table underneath.
            With TbItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Cmd_Select = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItens, Cmd_Select)
                Cmd_Select = System.String.Empty

                If .RecordCount > 0 Then

                    Dim I As Integer = 1

                    .MoveFirst()
                    While Not .EOF

                        CnAtualiza = CnBanco
                        CnAtualiza.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO SET CD_ITEM = " & I & " WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        I = I + 1
                        .MoveNext()
                    End While

                End If
                .Close()
            End With

            TbItens = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centres or right-aligns the header cells of grid columns looked up by name, so those columns
    ''' must exist on the grid before the first bind. With AutoGenerateColumns off, binding the view
    ''' fills only the predefined columns and adds no new ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ESTADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_SINTEGRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes each recordset that is open (State 1) and drops the reference before Libera_Form
    ''' releases the form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Documento_Arrecadacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNFEntradaItens.State = 1 Then TbNFEntradaItens.Close()
            TbNFEntradaItens = Nothing

            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches every toolbar action. Each Cd_ key code pressed without Shift runs one action,
    ''' and the toolbar buttons send these same keys. Shift combinations and unlisted keys fall
    ''' through with no action.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Documento_Arrecadacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Estado.Enabled = True Then
                    txt_Estado.Focus()
                End If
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
                ' Moving focus first runs the Validating handler of the field being left, before
                ' Cancelar reloads or clears the screen.
                e.Handled = False
                If txt_Estado.Enabled = True Then
                    txt_Estado.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_DOCUMENTO_ARRECADACAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Hands every key press reaching the form to Enter_Tab, together with the form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Documento_Arrecadacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_NotaFiscal_Entrada_Documento_Arrecadacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When the form is opened from a search with a chosen item, the grid header is set
            ' up, that item is loaded and the rest of the setup below is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Alinha_Header()
                        Localizar()
                        Exit Sub
                    End If
            End Select

            ' Normal opening loads the header first, then the grid, because the grid query reads
            ' ed_Entrada.
            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' Status 2 or 99 entries open with item 1 loaded for viewing, the same item Novo(2)
            ' shows for them.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If

            WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters. Permissions load before anything that reaches Controla_Botoes, and the item
    ''' recordset gets its connection and client cursor before Gravar or Localizar can open it.
    ''' Novo(0) runs last to put the form in new mode.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Documento_Arrecadacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbNFEntradaItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbNFEntrada_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Carrega_Configuracoes_Empresa()
            Call Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with the change right are asked about unsaved work. An item in edit or new mode
    ''' (Edit disabled) prompts, and any remaining error mark keeps the form open.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Documento_Arrecadacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                Select Case btn_Editar.Enabled
                    Case False ' Encontrado Registro Alterando
                        ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, the YesNoCancel
                        ' style. The dialog therefore offers Yes, No and Cancel, with the third
                        ' button, Cancel, as the default.
                        Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                            Case MsgBoxResult.Cancel
                                e.Cancel = True
                                Exit Sub
                            ' If the save fails validation, its error marks remain and the check
                            ' below keeps the form open.
                            Case MsgBoxResult.Yes
                                Call Gravar(0)
                            Case MsgBoxResult.No
                                frm_Principal.ErrorProvider.Clear()

                                ' When the MDI parent is closing, answering No disposes this form
                                ' directly.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If
                        End Select
                End Select
                ' Any path that reaches this line, including browse state, is blocked from closing
                ' while an error mark remains on the form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured key, named by Busca_Descricao_Tecla, so the action
    ''' runs through the KeyDown dispatcher exactly as it would from the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' These handlers are wired to txt_NrDocumento by their Handles clauses. ComFocus shows the
    ''' field hint on entry, and SemFocus runs on exit.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.GotFocus
        Call ComFocus(Me, txt_NrDocumento, "Número do Documento.", 0)
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' Letras filters each typed character with False as its second argument, and its result
        ' replaces the key.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.LostFocus
        Call SemFocus(Me, txt_NrDocumento, 1)
    End Sub
    Private Sub txt_VlDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDocumento.GotFocus
        Call ComFocus(Me, txt_VlDocumento, "Valor do Documento.", 0)
    End Sub
    Private Sub txt_VlDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDocumento.KeyPress
        ' NumerosD receives the key code and the field's current text, and the code it returns
        ' replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDocumento.LostFocus
        Call SemFocus(Me, txt_VlDocumento, 1)
    End Sub
    ''' <summary>
    ''' Skips validation while the text still equals txt_DescCampo. Otherwise it formats the value
    ''' and sets or clears the error mark depending on whether the value is above zero.
    ''' </summary>
    Private Sub txt_VlDocumento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDocumento.Validating
        Try

            If txt_VlDocumento.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            If CDbl(txt_VlDocumento.Text) > 0 Then
                ' The empty message is the success path, paired with the error text in the Else
                ' branch. Gravar and FormClosing both read these marks through
                ' Verifica_ErrorProvider.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDocumento, "", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDocumento, "O Valor do Documento deve ser Maior que Zero[0].", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.GotFocus
        Call ComFocus(Me, txt_DtVencimento, "Data de Vencimento.", 0)
    End Sub
    Private Sub txt_DtVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_DtVencimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.LostFocus
        Call SemFocus(Me, txt_DtVencimento, 1)
    End Sub
    ''' <summary>
    ''' An empty date gets an error mark but focus may still leave the field. Non-empty text that
    ''' Format_Data rejects cancels the move, keeping focus in the field.
    ''' </summary>
    Private Sub txt_DtVencimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
        Try
            If txt_DtVencimento.Text = txt_DescCampo Then Exit Sub

            If txt_DtVencimento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtPagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento.GotFocus
        Call ComFocus(Me, txt_DtPagamento, "Data de Pagamento.", 0)
    End Sub
    Private Sub txt_DtPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_DtPagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento.LostFocus
        Call SemFocus(Me, txt_DtPagamento, 1)
    End Sub
    ''' <summary>
    ''' Follows the same rules as the due date: empty text is marked, and a date Format_Data rejects
    ''' keeps the focus.
    ''' </summary>
    Private Sub txt_DtPagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtPagamento.Validating
        Try
            If txt_DtPagamento.Text = txt_DescCampo Then Exit Sub

            If txt_DtPagamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtPagamento, "A Data de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Format_Data(txt_DtPagamento, txt_DtPagamento.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the double-clicked item, then puts back its selection and scroll position, because
    ''' Localizar's grid reload resets them.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' The top row is captured first so the reload inside Localizar can restore the same
            ' scroll position.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

            ' Localizar's grid reload cleared the selection, so the row and scroll are set again
            ' here.
            dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads two company flags into Usa_Controle_por_Lote and Usa_Controle_Natureza_Estoque,
    ''' storing 1 when the flag is True and 0 otherwise.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim TbConfigura As New ADODB.Recordset
            Dim Cmd_Select As String

            With TbConfigura
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Cmd_Select = "SELECT X_USA_CONTROLE_LOTES, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfigura, Cmd_Select)
                Cmd_Select = System.String.Empty

                If TbConfigura.Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                If TbConfigura.Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                .Close()

            End With

            TbConfigura = Nothing

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Complemento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.GotFocus
        Call ComFocus(Me, txt_Complemento, "Informações Complementares.", 0)
    End Sub
    Private Sub txt_Complemento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.LostFocus
        Call SemFocus(Me, txt_Complemento, 1)
    End Sub
    ''' <summary>
    ''' Pressing Enter in this box asks whether to save the item, with No as the default button.
    ''' </summary>
    Private Sub txt_Complemento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Complemento.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Change history opens only for a stored item. frm_Nome is set to this form's name before the
    ''' log search form opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_Autenticacao_Bancaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Autenticacao_Bancaria.GotFocus
        Call ComFocus(Me, txt_Autenticacao_Bancaria, "Autenticação Bancária.", 0)
    End Sub
    Private Sub txt_Autenticacao_Bancaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Autenticacao_Bancaria.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Autenticacao_Bancaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Autenticacao_Bancaria.LostFocus
        Call SemFocus(Me, txt_Autenticacao_Bancaria, 1)
    End Sub

#Region "Codigo Observação SPED"
    Private Sub txt_ObsSped_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.GotFocus
        Call ComFocus(Me, txt_OBSSped, "Código da Informação Complementar.", 1)
    End Sub
    Private Sub txt_ObsSped_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.LostFocus
        Call SemFocus(Me, txt_OBSSped, 1)
    End Sub
    ''' <summary>
    ''' Numeros filters the key code alone, without the current text that NumerosD takes.
    ''' </summary>
    Private Sub txt_ObsSped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The configured search key Cd_Campo_Pesq opens the same lookup as the button beside the
    ''' field.
    ''' </summary>
    Private Sub txt_ObsSped_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_ObsSped_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The empty check comes before the txt_DescCampo shortcut, so an emptied field is always
    ''' flagged. A parsed code is looked up in TBL_MENSAGENS and its text is shown in lbl_OBSSped.
    ''' </summary>
    Private Sub txt_ObsSped_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_OBSSped.Validating
        Try

            If txt_OBSSped.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Código da Informação Complementar é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_OBSSped.Text = ""

                Exit Sub
            End If

            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub

            Dim Cd_Mensagem As Long
            ' Parsing uses the invariant culture and integer style. Text beyond the Long range,
            ' such as twenty nines, fails here and is flagged like a missing code without
            ' cancelling the focus change.
            If Long.TryParse(txt_OBSSped.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Cd_Mensagem) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Application.DoEvents()

                Dim TbObsSped As New ADODB.Recordset
                Dim Cmd_Select As String

                With TbObsSped
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Cmd_Select = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & Cd_Mensagem.ToString(System.Globalization.CultureInfo.InvariantCulture)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbObsSped, Cmd_Select)
                    Cmd_Select = System.String.Empty

                    ' An unknown code cancels the focus change and keeps the user in the field
                    ' until a code that exists is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        Me.lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbObsSped = Nothing
            Else
                Me.lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Código da Informação Complementar é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to this form's name plus _Mensagem and opens frm_PesqPadrao with frm_Mensagem.
    ''' btn_Estado_Click follows the same pattern with _Estados.
    ''' </summary>
    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            frm_Nome = Me.Name & "_Mensagem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Código Estado"
    Private Sub txt_Estado_GotFocus(sender As Object, e As EventArgs) Handles txt_Estado.GotFocus
        Call ComFocus(Me, txt_Estado, "Código do Estado.", 1)
    End Sub
    Private Sub txt_Estado_LostFocus(sender As Object, e As EventArgs) Handles txt_Estado.LostFocus
        Call SemFocus(Me, txt_Estado, 1)
    End Sub
    Private Sub txt_Estado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Estado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Estado_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Estado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Estado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Follows the same flow as the SPED code, but looks the code up in TBL_ENDERECO_ESTADOS and
    ''' shows name/UF in lbl_Estado. An unknown code cancels the focus change, while an empty or
    ''' unparsable one is only marked.
    ''' </summary>
    Private Sub txt_Estado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Estado.Validating
        Try
            If txt_Estado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Estado.Text = ""
                Exit Sub
            End If

            If txt_Estado.Text = txt_DescCampo Then Exit Sub

            Dim Cd_Estado As Long
            If Long.TryParse(txt_Estado.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Cd_Estado) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()

                Dim TbEstado As New ADODB.Recordset
                Dim Cmd_Select As String

                With TbEstado
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Cmd_Select = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & Cd_Estado.ToString(System.Globalization.CultureInfo.InvariantCulture)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEstado, Cmd_Select)
                    Cmd_Select = System.String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        Me.lbl_Estado.Text = .Fields("DS_ESTADO").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbEstado = Nothing
            Else
                Me.lbl_Estado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Estado, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to this form's name plus _Estados and opens the three-column search form with
    ''' frm_Estados.
    ''' </summary>
    Private Sub btn_Estado_Click(sender As Object, e As EventArgs) Handles btn_Estado.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
