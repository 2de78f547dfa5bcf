' Edits the item lines of one goods-receipt conference, whose header is read from the labels of
' frm_NotaFiscal_Entrada_Conferencia. Localizar loads one item into the controls. Gravar writes
' the controls back, adding a row when lbl_ID is not numeric. Excluir deletes an item and
' Atualiza_Item then renumbers the rest. After each change, Carrega_Totais_Itens recounts the
' items and rebinds the grid. Toolbar clicks send shortcut keys that the form's KeyDown handler
' routes to these actions, and Controla_Botoes enables them from the permission row loaded on
' Shown. A data-collector text file can also be imported, which adds rows or adds to quantities
' per product.
Imports System.Linq
Imports ADODB
Imports System.Data
Imports System.Reflection

Public Class frm_NotaFiscal_Entrada_Conferencia_Itens

#Region "DECLARAÇÕES"
    ''' <summary>
    ''' TbConferenciaItens holds the item row that Localizar opened, so Gravar can update it in
    ''' place. TbConferencia_Total holds the count query that is re-run with Requery. TbPermissoes
    ''' holds the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags read by Controla_Botoes, Relatorio and
    ''' FormClosing.
    ''' </summary>
    Dim TbConferenciaItens As New Recordset, TbConferencia_Total As New Recordset, TbPermissoes As New Recordset
    ''' <summary>
    ''' Set from the grid row index on double click and decremented after a single delete; within
    ''' this class it is only written, never read.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Set from Get_Unidade_Inteira whenever a product is chosen; txt_NrQuantidade_KeyPress uses it
    ''' to pick the Numeros key filter instead of NumerosD.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Filled in Load from the system default settings; when True, the collector import retries an
    ''' unmatched code with the extra criteria from Get_Materiais_Codigo_Identificacao.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
#End Region

#Region "VETORES"
    ''' <summary>
    ''' Screen snapshots for the change log: Controla_Botoes(4) compares the current snapshot with
    ''' the previous one and then makes the current one the previous.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
#End Region

#Region "PERMISSOES"
    ''' <summary>
    ''' Opens the permission row from SEL_PESQUISA_PERMISSOES_USUARIOS for this form's Name and
    ''' Codigo_Usuario, and marks the caption read-only when include, delete and alter are all
    ''' False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Comando As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Comando = "SELECT " & _
                                "* " & _
                            "FROM " & _
                                "DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                            "WHERE " & _
                                "(DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Comando)

                Comando = String.Empty

                'Verifica as Permissões para Esta Tela
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    ' Reads the first row of the result directly, so the query is expected to
                    ' return a row for the user and form.
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
#End Region

#Region "CARREGA IMAGENS"
    ''' <summary>
    ''' Indices point into frm_Principal.img_Menus, so reordering that shared list changes the icons
    ''' shown here.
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
            btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images(130)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONTROLE DE BOTOES"
    ''' <summary>
    ''' Comando 1 prepares a new item, 3 switches to editing, and 4 is the idle state after save,
    ''' cancel or a failed lookup; other values only update the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Verifica Permissões para os Botões
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' A user with none of the three rights gets fields switched with Habilita_Campo(2)
                ' and every data button disabled, whatever Comando is.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'NOVO
                        ' Without include rights, Salvar and Excluir stay disabled, so Gravar and
                        ' Excluir exit at their first guard.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element means the next
                        ' Controla_Botoes(4) skips the log write. Loading a freshly saved item
                        ' therefore starts a new baseline instead of logging a comparison against
                        ' an unrelated screen.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        Formata_Campos()
                        ' Refills the header fields from the parent conference so a new item
                        ' carries that conference's code, supplier, date and user.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    ' When the user lacks alter rights this case changes nothing, leaving the
                    ' buttons as Controla_Botoes(4) set them.
                    Case 3 'EDITAR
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

                    Case 4 'SALVAR / CANCELAR / NAO LOCALIZADO
                        ' Editar is enabled only here, so the rest of the form treats a disabled
                        ' Editar as editing or adding in progress.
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

                        ' Example: after an item is loaded, Anterior holds its screen values.
                        ' After the next save, Localizar calls this case again, and the new Atual
                        ' is compared with that Anterior for the row in lbl_ID, provided
                        ' Carrega_Vetor_Dados_Tela returns more than one element.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        ' Arrays are reference types, so both fields share one array until
                        ' Carrega_Vetor_Dados_Tela replaces Vetor_Dados_Atual on the next call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "RELATÓRIO (IMPRIMIR)"
    ''' <summary>
    ''' A record that was never saved is saved first, and printing stops if lbl_ID is still not
    ''' numeric afterwards (for example, after failed validation). A saved record being edited by a
    ''' user with alter rights gets an optional save prompt.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Configurações de Impressão
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Ds_Formula_Relatorio is a selection formula that compares the view's conference
            ' field with ed_Solicitacao; conference 15 gives
            ' "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA.CD_CONFERENCIA} = 15".
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA.CD_CONFERENCIA} = " & ed_Solicitacao.Text

            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA CONFERÊNCIA DE COMPRA.", "Relatório de Conferência de Compra", Nothing, "", 0)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "ALTERAR"
    ''' <summary>
    ''' The parent status text is compared with the number 2, and that status blocks editing with
    ''' the finalized-conference message.
    ''' </summary>
    Private Sub Alterar()
        Try
            Select Case frm_NotaFiscal_Entrada_Conferencia.ed_Status.Text
                Case 2
                    MsgBox("Atenção... Conferência Nr. " & frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text & " FINALIZADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
            End Select

            ' Editar is enabled only in the idle state after a record has been shown, so the
            ' shortcut does nothing while adding or editing.
            If btn_Editar.Enabled = True Then
                Controla_Botoes(3)
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                st_Status.Text = "Pronto."
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CANCELAR"
    ''' <summary>
    ''' A saved item is reloaded from the database by its item number, discarding unsaved edits; an
    ''' unsaved one is cleared and put back in new-item mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Codigo_Pesquisado is the shared input of Localizar, which consumes it and then
                ' resets it.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EXCLUIR"
    Private Sub Excluir()
        Try
            ' The shortcut key reaches this method even when the button is disabled, so the button
            ' state is the permission gate.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            'O Form está associado a um Registro...
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)
                ' The row is deleted by conference and item number, not by CD_ID, which is why the
                ' item numbers must stay unique within a conference.
                Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "(CD_CONFERENCIA = " & ed_Solicitacao.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                ' Renumbering keeps item numbers contiguous from 1. For example, with items 1, 2
                ' and 3, deleting 2 turns 3 into 2, which Carrega_Grid_Itens relies on to map item
                ' n to grid row n-1.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                ' An unsaved item has no row, so only the discard is confirmed.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            'INICIALIZAR VARIÁVEIS APÓS EXCLUSÃO DO REGISTRO
            Carrega_Totais_Itens()

            ' Novo(2) closes the item recordset so the next Gravar reopens an empty one, and it
            ' skips the save prompt of Novo(0).
            Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "GRAVAR"
    ''' <summary>
    ''' Validates product and quantity, writes the row through TbConferenciaItens, then reloads it
    ''' with Localizar. The reload refreshes lbl_ID, the audit snapshot, the totals and the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Salvar is disabled in the idle state and for read-only users, so a save shortcut
            ' there does nothing.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a TAB so focus leaves the control being edited; the DoEvents call below lets
            ' that control's Validating handler run before the checks read the fields.
            SendKeys.Send("{TAB}")

            ' Formatting first replaces an empty or non-numeric quantity with 1, so the comparison
            ' below works on a number-like text.
            Formata_Campos()

            'VALIDA CAMPOS
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If IsNumeric(txt_Produto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The text is converted to a number for the comparison; "0,00" or a negative value
            ' raises the error marker.
            If txt_NrQuantidade.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Errors set by the checks above and by the Validating handlers are counted together,
            ' so any error still marked on the form stops the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim ComandoBdSQL As String = ""

            With TbConferenciaItens
                ' A closed recordset is opened on CD_CONFERENCIA = 0, which yields an updatable
                ' set, presumably empty, to receive AddNew.
                If .State = 0 Then
                    ComandoBdSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = 0)"
                    .Open(ComandoBdSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ComandoBdSQL = String.Empty
                ElseIf IsNumeric(lbl_ID.Text) = False Then
                    .Close()
                    ComandoBdSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = 0)"
                    .Open(ComandoBdSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ComandoBdSQL = String.Empty
                End If

                ' Only new rows get the creating user and a new item number from Busca_MaxItem,
                ' taken for the conference in the parent form's lbl_Cod.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "CD_CONFERENCIA = " & frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text)
                End If
                .Fields("CD_CONFERENCIA").Value = ed_Solicitacao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                ' CDbl reads the formatted text with the current regional settings, the same ones
                ' Formata_Campos used to produce it.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                ' The update timestamp comes from the server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_ID.Text) = False Then
                ' After Update, the new row's CD_ID is read from the recordset into lbl_ID before
                ' the reload.
                lbl_ID.Text = TbConferenciaItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If
            ' Recounts items and rebinds the grid so a new item appears in the list.
            Carrega_Totais_Itens()

            ' X_Novo_Registro_Item makes the form start another item immediately by sending the
            ' New shortcut.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch exc As Exception
            ' Pending changes are cancelled only when the recordset is open and positioned on a
            ' row, so a failed save does not leave a half-edited row in it.
            If TbConferenciaItens.State = 1 AndAlso Not TbConferenciaItens.BOF AndAlso Not TbConferenciaItens.EOF Then TbConferenciaItens.CancelUpdate()
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "LOCALIZAR"
    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado, within the conference in the parent
    ''' form's lbl_Cod, into the controls; an empty Codigo_Pesquisado makes it return at once.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)

            '1ª PASSO.: Buscando Registro
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim ComandoBdSQL As String = ""

            With TbConferenciaItens
                If .State = 1 Then .Close()
                ' The SEL_ view is used instead of the table because it also supplies DS_LOGIN and
                ' DS_LOGINAT, which are read below.
                ComandoBdSQL = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = " & frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(ComandoBdSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            End With

            ' Clearing the shared code ensures a later call without a new code exits at the first
            ' line rather than reloading this item.
            Codigo_Pesquisado = Nothing
            ComandoBdSQL = String.Empty

            'SE NÃO ENCONTRAR O REGISTRO
            If TbConferenciaItens.RecordCount <= Nothing Then
                ' When no row matches, the form goes to the idle button state with whatever values
                ' Type_Cast left in the controls.
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            '2ª PASSO.: Carrega Controles
            If IsNumeric(TbConferenciaItens.Fields("CD_ID").Value) = True Then lbl_ID.Text = TbConferenciaItens.Fields("CD_ID").Value
            ' Each field is copied only when it holds a number or date, so NULL columns leave the
            ' control unchanged.
            If IsNumeric(TbConferenciaItens.Fields("CD_ITEM").Value) = True Then ed_Item.Text = TbConferenciaItens.Fields("CD_ITEM").Value
            If IsNumeric(TbConferenciaItens.Fields("CD_MATERIAL").Value) = True Then txt_Produto.Text = TbConferenciaItens.Fields("CD_MATERIAL").Value
            If IsNumeric(TbConferenciaItens.Fields("NR_QUANTIDADE").Value) = True Then txt_NrQuantidade.Text = TbConferenciaItens.Fields("NR_QUANTIDADE").Value
            If IsDate(TbConferenciaItens.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = TbConferenciaItens.Fields("DT_CADASTRO").Value
            If IsDate(TbConferenciaItens.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = TbConferenciaItens.Fields("DT_ATUALIZACAO").Value

            '3ª PASSO.: Buscando Relacionamentos
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' Login and material names are copied only when not DBNull; a collector row with no
            ' linked product still shows its stored DS_MATERIAL text.
            If IsDBNull(TbConferenciaItens.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = TbConferenciaItens.Fields("DS_LOGIN").Value
            If IsDBNull(TbConferenciaItens.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = TbConferenciaItens.Fields("DS_LOGINAT").Value
            If IsDBNull(TbConferenciaItens.Fields("DS_MATERIAL").Value) = False Then lbl_Produto.Text = TbConferenciaItens.Fields("DS_MATERIAL").Value

            ' Totals and grid run after ed_Item is filled because the grid selects the row that
            ' matches it.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            ' This call comes last because it snapshots the screen for the change log, and the
            ' snapshot must hold the values just loaded.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "NOVO"
    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo enabled and offers to save an item being
    ''' edited. Comando 2 follows a delete and closes the item recordset. A parent status of 2
    ''' blocks both.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            'FORM DE SOMENTE LEITURA
            If frm_NotaFiscal_Entrada_Conferencia.ed_Status.Text = 2 Then Exit Sub

            'NOVO CADASTRO
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar means an item is being added or edited, so its changes would
                ' be lost without this prompt.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing forces Gravar to reopen an empty recordset and add a row instead of
                ' updating the deleted one.
                If TbConferenciaItens.State = 1 Then TbConferenciaItens.Close()
            End If

            Type_Cast(Me)

            'INICIALIZAR VARIÁVEIS
            Formata_Campos()
            ' Controla_Botoes(1) also refills the header and resets the audit snapshots for the
            ' new item.
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CARREGA DADOS PADRAO"
    ''' <summary>
    ''' Copies code, supplier, date and user from the parent conference form. CDate raises into the
    ''' error handler when the parent's lbl_DtCadastro does not hold a date.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Solicitacao.Text = frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text
            lbl_Fornecedor.Text = frm_NotaFiscal_Entrada_Conferencia.lbl_Fornecedor.Text
            ed_DtEmissao.Text = Format(CDate(frm_NotaFiscal_Entrada_Conferencia.lbl_DtCadastro.Text), "dd/MM/yyyy")
            ed_Usuario.Text = frm_NotaFiscal_Entrada_Conferencia.lbl_Usuario.Text
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CARREGA TOTAIS DE ITENS"
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim ComandoBdSQL As String

            ' Source is empty only before the first open, so the count query text is built once
            ' with the conference code current at that moment; later calls re-run it with Requery.
            If TbConferencia_Total.Source = "" Then
                With TbConferencia_Total
                    If .State = 1 Then .Close()

                    ' Counts item rows, not the sum of quantities, despite the NR_QUANTIDADE
                    ' alias; ISNULL keeps the value 0 for a conference with no items.
                    ComandoBdSQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = " & ed_Solicitacao.Text & ")"

                    Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbConferencia_Total, ComandoBdSQL)
                    ComandoBdSQL = String.Empty
                End With
            End If

            'TOTAL DE REGISTROS
            With TbConferencia_Total
                .Requery()
                ' The count is written unformatted; Formata_Campos below turns it into Standard
                ' format.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            End With

            Carrega_Grid_Itens()
            Formata_Campos()
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "FORMATA CAMPOS"
    ''' <summary>
    ''' Non-numeric quantity defaults to 1 and total to 0. Both are then shown in the Standard named
    ''' format, with thousands separators and two decimals; under a comma-decimal setting, 1234.5
    ''' becomes "1.234,50".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_NrQuantidade.Text) = False Then
                txt_NrQuantidade.Text = 1
            End If

            If IsNumeric(ed_TotalQuantidade.Text) = False Then
                ed_TotalQuantidade.Text = 0
            End If

            txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CARREGA GRID DE ITENS"
    ''' <summary>
    ''' Loads every item of the conference ordered by CD_ITEM into a DataSet through
    ''' Set_Data_Pesquisa, binds it through a BindingSource, selects the current item and shades
    ''' rows without a product.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            '1ª PASSO - DECLARAÇÕES
            Dim Tabela As New DataSet
            Dim Origem As New BindingSource
            Dim Comando As String = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = " & ed_Solicitacao.Text & ") ORDER BY CD_ITEM"

            '2ª PASSO - INICIALIZAR PESQUISA
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(Comando, Tabela, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", 0)

            '3ª PASSO - CARREGANDO PESQUISA
            Origem.DataSource = Tabela
            Origem.DataMember = Tabela.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS").TableName
            dgv_Detalhamento.DataSource = Origem

            '4ª PASSO - MUDANDO A COR DOS REGISTROS DO GRID
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' Items are numbered from 1 without gaps, so item n is row n-1. With 3 rows,
                    ' ed_Item 2 selects row 1, and ed_Item 5 falls back to the last row, row 2.
                    If IsNumeric(ed_Item.Text) Then
                        If ed_Item.Text > dgv_Detalhamento.RowCount Then
                            dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                        Else
                            dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                        End If
                    End If

                End If

                ' Rows whose CD_MATERIAL is not numeric, such as unmatched collector codes saved
                ' with a NULL material, are tinted MistyRose so they stand out for linking.
                For i As Long = (0) To dgv_Detalhamento.RowCount - 1 Step 1
                    'CORES DAS LINHAS ONDE O CÓDIGO DO MATERIAL SEJA NULO
                    If IsNumeric(dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value) = False Then
                        dgv_Detalhamento.Rows(i).DefaultCellStyle.BackColor = Color.MistyRose
                    End If
                Next
            End If

            Loading_Fim(False)
            Comando = String.Empty
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "ATUALIZA ITEM"
    ''' <summary>
    ''' Renumbers the conference's items to 1..n in their current CD_ITEM order after a delete. For
    ''' example, items 1, 2 and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            'PESQUISANDO TODOS OS ITENS
            Dim TbAuxItem As New Recordset
            Dim ComandoBdSQL As String

            With TbAuxItem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The ordering matters: each row's number can only go down or stay the same, and
                ' lower numbers are already taken by rows renumbered before it.
                ComandoBdSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = " & ed_Solicitacao.Text & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAuxItem, ComandoBdSQL)
                ComandoBdSQL = String.Empty

                'ALTERANDO A COLUNA ITEM
                If .RecordCount > 0 Then
                    Dim i As Integer = 1
                    .MoveFirst()
                    Do While .EOF = False
                        ' Each row is updated by its original CD_ITEM with a separate statement.
                        ' The client-side cursor keeps the values read at open, so the loop is not
                        ' disturbed by these updates.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS SET CD_ITEM = " & i & " WHERE (CD_CONFERENCIA = " & ed_Solicitacao.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        i = i + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbAuxItem = Nothing
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "GRID COM HEADERTEXTALIGN = CENTER"
    ''' <summary>
    ''' Runs in Shown before the grid is first bound, so columns 0 to 3 must already exist as
    ''' designer columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'Cabeçalho ao Centro
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Desativar colunas inexistentes ou não utilizadas no DataGridView
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO FORM"
    ''' <summary>
    ''' Closes the three form-level recordsets and releases them before Libera_Form handles the form
    ''' itself.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConferenciaItens.State = 1 Then TbConferenciaItens.Close()
            TbConferenciaItens = Nothing

            If TbConferencia_Total.State = 1 Then TbConferencia_Total.Close()
            TbConferencia_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for all data actions: the toolbar buttons send these same keys through
    ''' SendKeys, so clicks and shortcuts run one code path. Shift combinations are ignored.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
                Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then

                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then

                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then

                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then

                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then

                e.Handled = False
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False
                Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False
                Me.Close()

            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key pressed on the form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded before anything calls Controla_Botoes, which reads TbPermissoes. The
    ''' recordsets get their connection before Novo(0) and any lookup uses them.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            With TbConferenciaItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbConferencia_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Starts in new-item mode before checking whether another form asked for a specific
            ' item.
            Novo(0)

            'VERIFICA SE FOI CHAMADO DO CADASTRO
            Select Case frm_Nome
                ' When opened from another form with a code in Codigo_Pesquisado, that item is
                ' loaded and the remaining setup, including header alignment and maximizing, is
                ' skipped.
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > Nothing Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            ' For a parent with status 2, where items cannot be added, the first item is shown
            ' instead of an empty new-item screen; item numbers start at 1.
            If frm_NotaFiscal_Entrada_Conferencia.ed_Status.Text = 2 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If
            Me.WindowState = FormWindowState.Maximized
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the collector-lookup setting once per form. The text is converted to Boolean, so
    ''' values such as "True" or "1" work, and other text raises into the error handler.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim DtSet As New DataSet
            DtSet = Get_Configuracoes_Padrao_Sistema()
            If DtSet.Tables.Count > 0 Then
                If DtSet.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = DtSet.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt applies only to users with alter rights, and a disabled Editar marks an item
    ''' being added or edited.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'VERIFICA PERMISSÃO PARA ALTERAR
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' Closing is cancelled while any field still carries an error marker, including
                ' after a save that failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "PRODUTO"
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras filters each typed character of the product code.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the same product search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed product code or barcode to an active material for this branch. It fills
    ''' the description, replaces the typed text with the material code and reads whether the unit
    ''' allows only whole numbers.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Produto.Text <> txt_DescCampo Then
                If IsNumeric(txt_Produto.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    Application.DoEvents()

                    Dim ComandoBdSQL As String = ""
                    Dim TbProduto As New Recordset

                    With TbProduto
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The branch filter matches a NULL list or Codigo_Filial anywhere in a
                        ' ";"-separated list. With "2;5;7", branch 2 matches "2;%", branch 5
                        ' matches "%;5;%" and branch 7 matches "%;7".
                        ComandoBdSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                        Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbProduto, ComandoBdSQL)
                        ComandoBdSQL = String.Empty

                        If .RecordCount = Nothing Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus in the field until a valid code is entered.
                            e.Cancel = True
                        Else
                            lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                            ' A barcode typed by the user is replaced by the material code, which
                            ' is what Gravar stores.
                            txt_Produto.Text = .Fields("CD_MATERIAL").Value

                            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With

                    TbProduto = Nothing
                ElseIf txt_Produto.Text <> "" Then
                    ' frm_Nome tells the search form which form called it; after the search
                    ' closes, a non-numeric field means nothing was chosen.
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    If IsNumeric(txt_Produto.Text) = False Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        'SETA SE A UNIDADE DE MEDIDA PERMITE QUANTIDADES DECIMAIS OU SOMENTE INTEIROS
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                    End If
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product search, then reads the whole-unit flag for whatever code the field holds
    ''' on return.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            'FORM CHAMADOR
            frm_Nome = Me.Name

            'FORM CHAMADO, TIPO DE COMO SE TRATA? CENTRALIZA? MAXIMIZA?
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            'SETA SE A UNIDADE DE MEDIDA PERMITE QUANTIDADES DECIMAIS OU SOMENTE INTEIROS
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "BOTOES BARRA DE MENU"
    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, which the form's KeyDown handler turns into
    ''' the action.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONTROLE DE QUANTIDADE"
    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    ''' <summary>
    ''' Without a numeric product code, no quantity can be typed. The key is then filtered as
    ''' decimal or integer, depending on the product's unit.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        'SE NÃO CADASTROU O MATERIAL, NÃO DIGITA NADA...
        If IsNumeric(txt_Produto.Text) = False Then
            e.Handled = True
        End If

        'CHECAGEM DE UNIDADE DE MEDIDA DO MATERIAL
        If X_Unidade_Inteira = False Then
            ' NumerosD also receives the active control's current text to decide on the typed
            ' character.
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            'SOMENTE NÚMEROS INTEIROS
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    ''' <summary>
    ''' Enter in the quantity field formats it and offers to save at once, so items can be entered
    ''' from the keyboard without the toolbar.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A positive quantity clears its error marker; zero or negative values are left for Gravar to
    ''' flag.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then
                'NADA
            Else
                If txt_NrQuantidade.Text > 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                Formata_Campos()
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "DATAGRID"
    ''' <summary>
    ''' Double-clicking a row loads that item for viewing or editing; an empty grid does nothing.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= Nothing Then Exit Sub

            ' The row's CD_ITEM becomes the Localizar key, tying the grid to the conference shown
            ' in the header.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells!CD_ITEM.Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "LINKLABEL"
    ''' <summary>
    ''' Opens the materials register modally with the current code preselected, then re-runs product
    ''' validation on the code present after it closes. The Cancel result of that validation is
    ''' ignored.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        'Código do Chamador
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If

        'Tipo de como se tratar quando chamado. Pode centralizar ou maximizar.
        CentraMDIFilho_Modal(frm_Materiais)

        'Quando Retornou Valida o Registro...
        If IsNumeric(txt_Produto.Text) = True Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            txt_Produto_Validating(Me, e1)
            txt_Produto.Focus()
        End If
    End Sub
#End Region

#Region "LOG / HISTÓRICO DE ALTERAÇÕES"
    ''' <summary>
    ''' The change history only opens for a saved item, because it needs the row identified by
    ''' lbl_ID.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "IMPORTANDO PRODUTOS DO COLETOR DE DADOS"
    ''' <summary>
    ''' Lets the user pick a collector text file and imports it into this conference.
    ''' </summary>
    Private Sub btn_Localizar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Arquivo.Click
        Try
            Dim Dialogo As New OpenFileDialog
            Dialogo.Title = "Selecione o Arquivo"
            Dialogo.InitialDirectory = "C:\Coletor"
            Dialogo.Filter = "Arquivo Coletor (*.txt*) |*.txt*"
            If Dialogo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Importar_Produtos_Coletor(Dialogo.FileName)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file line by line and matches each code to an active material for this branch.
    ''' Each line adds its quantity to the conference row for that material, or creates a row;
    ''' unmatched codes are stored without a material.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(Ds_Arquivo As String)
        Dim StreamReaderCsv As IO.StreamReader = Nothing
        Try
            If System.IO.File.Exists(Ds_Arquivo) = False Then
                MsgBox("Arquivo de Importação da Contagem não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf MsgBox("Confirma Conferência do Arquivo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Loading_Inicia(False)
            Dim Codigo As String = ""
            Dim Qtd_Coletor As String = ""
            StreamReaderCsv = IO.File.OpenText(Ds_Arquivo)
            Dim LinhaLida As String = StreamReaderCsv.ReadLine()
            Dim CancelarArgumentos As New System.ComponentModel.CancelEventArgs
            ' One server timestamp is taken for the whole import and written to every touched row.
            Dim DtAtual As String = Busca_DataHora_Servidor(4)
            Dim Ds_Produto As String = ""
            Dim ComandoBdSQL As String = ""
            ' The next item number is read once and incremented locally, so rows created by one
            ' import get consecutive numbers.
            Dim Novo_Item As Int64 = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "CD_CONFERENCIA = " & frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text)
            Dim TbProduto As New Recordset

            With TbProduto
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            'LOOP NAS LINHAS LIDAS DO ARQUIVO CSV
            While LinhaLida IsNot Nothing
                If Trim(LinhaLida) <> "" Then
                    ' Two layouts are accepted. "code,quantity" is split on the comma, and dots in
                    ' the quantity become commas so a comma-decimal setting reads "2.5" as 2.5.
                    ' Without a comma, the first 4 characters are the quantity with spaces removed
                    ' and the next 13 are the code: "  120000000000123" gives quantity 12 and code
                    ' "0000000000123".
                    If LinhaLida.Contains(",") Then
                        Dim strAux() As String = Split(LinhaLida, ",")
                        Codigo = strAux(0)
                        Qtd_Coletor = strAux(1)
                        If IsNumeric(Replace(Qtd_Coletor, ".", ",")) Then Qtd_Coletor = CDbl(Replace(Qtd_Coletor, ".", ","))
                    Else
                        Qtd_Coletor = Replace(Mid(LinhaLida, 1, 4), " ", "")
                        Codigo = Mid(LinhaLida, 5, 13)
                    End If

                    ' A missing or non-numeric quantity counts as 0, so the code is still
                    ' registered in the conference.
                    If IsNumeric(Qtd_Coletor) = False Then Qtd_Coletor = "0"

                    'CÓDIGO LIDO DO ARQUIVO, PROTEGIDO PARA USO NO SQL
                    Dim Codigo_Sql As String = Replace(Codigo, "'", "''")
                    ' A non-numeric code puts NULL into the material-code comparison, which
                    ' matches nothing, leaving only barcode and identification code to match.
                    Dim Codigo_Num As String = If(IsNumeric(Codigo), Codigo, "NULL")

                    With TbConferenciaItens

                        'PESQUISANDO PRODUTO DO COLETOR
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                        Application.DoEvents()

                        With TbProduto
                            If .State = 1 Then .Close()

                            ' Looks the code up as material code, barcode or identification code
                            ' among active materials, using the same ";"-list branch filter as the
                            ' product field.
                            ComandoBdSQL = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Codigo_Num & " OR CD_CODBARRA = '" & Codigo_Sql & "' OR CD_IDENTIFICACAO = '" & Codigo_Sql & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbProduto, ComandoBdSQL)
                            ComandoBdSQL = String.Empty

                            If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                                If .RecordCount = 0 Then
                                    If .State = 1 Then .Close()
                                    ' The retry adds to the same OR group whatever extra condition
                                    ' Get_Materiais_Codigo_Identificacao returns for the code.
                                    ComandoBdSQL = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Codigo_Num & " OR CD_CODBARRA = '" & Codigo_Sql & "' OR CD_IDENTIFICACAO = '" & Codigo_Sql & "'" & Get_Materiais_Codigo_Identificacao(Codigo, False, False) & ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                                    Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbProduto, ComandoBdSQL)
                                    ComandoBdSQL = String.Empty
                                End If
                            End If

                            ' On a match, Codigo becomes the material code so rows accumulate by
                            ' material, whichever barcode or identification was read.
                            If .RecordCount > Nothing Then
                                Codigo = TbProduto.Fields("CD_MATERIAL").Value
                                Ds_Produto = TbProduto.Fields("DS_MATERIAL").Value
                            Else
                                'SE NÃO ACHAR COLOCA O CÓDIGO ORIGINAL PARA GRAVAR COMO NÃO VINCULADO
                                Ds_Produto = ""
                            End If
                        End With

                        'PESQUISANDO SE JÁ TEM REGISTRO DO ITEM NA CONFERENCIA
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Item Conferência."
                        Application.DoEvents()
                        If .State = 1 Then .Close()
                        ' Codigo_Num is reused as the CD_MATERIAL condition: "= 57" for a matched
                        ' material, or a NULL test plus a parameter holding the raw code. Two
                        ' unmatched "ABC" lines with 2 and 3 therefore end up in one row with
                        ' quantity 5.
                        Codigo_Num = If(Trim(Ds_Produto) <> "", "= " & Codigo, "IS NULL AND DS_MATERIAL = ?")
                        ComandoBdSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS WHERE (CD_CONFERENCIA = " & ed_Solicitacao.Text & ") AND (CD_MATERIAL " & Codigo_Num & ")"
                        Dim Cmd_Item As New ADODB.Command With {.ActiveConnection = ConexaoBd.CnBanco, .CommandText = ComandoBdSQL}
                        ' Math.Max keeps the declared parameter size at least 1 when the code is
                        ' empty.
                        If Trim(Ds_Produto) = "" Then Cmd_Item.Parameters.Append(Cmd_Item.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(Len(Codigo), 1), Codigo))
                        .Open(Cmd_Item, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        ComandoBdSQL = String.Empty

                        'SE NÃO EXISTIR ENTÃO CRIA O CÓDIGO DO ITEM MANUALMENTE
                        If .RecordCount <= Nothing Then
                            ' A new row gets both users, this conference and the next local item
                            ' number; unmatched codes keep the raw code in DS_MATERIAL with a NULL
                            ' material.
                            .AddNew()
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_CONFERENCIA").Value = ed_Solicitacao.Text
                            .Fields("CD_ITEM").Value = Novo_Item
                            Novo_Item = Novo_Item + 1
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            If Trim(Ds_Produto) <> "" Then
                                .Fields("CD_MATERIAL").Value = Codigo
                                .Fields("DS_MATERIAL").Value = Ds_Produto

                            Else 'SE NÃO ACHAR COLOCA O CÓDIGO ORIGINAL PARA GRAVAR COMO NÃO VINCULADO
                                .Fields("CD_MATERIAL").Value = System.DBNull.Value
                                .Fields("DS_MATERIAL").Value = Codigo
                            End If
                            .Fields("NR_QUANTIDADE").Value = CDbl(Qtd_Coletor)
                        Else
                            ' An existing row for the same material adds this line's quantity to
                            ' what is already stored.
                            .Fields("NR_QUANTIDADE").Value = CDbl(.Fields("NR_QUANTIDADE").Value) + CDbl(Qtd_Coletor)
                        End If
                        .Fields("DT_ATUALIZACAO").Value = DtAtual
                        .Update()
                    End With
                    txt_DescCampo = ""
                End If

                LinhaLida = StreamReaderCsv.ReadLine()
            End While
            Loading_Fim(False)

            If TbProduto.State = 1 Then TbProduto.Close()
            TbProduto = Nothing
            ' The reader is closed here on success and in the handler on failure.
            StreamReaderCsv.Close()

            ' Recounts items and rebinds the grid so imported rows and their shading appear.
            Carrega_Totais_Itens()
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Loading_Fim(False)
            If StreamReaderCsv IsNot Nothing Then StreamReaderCsv.Close()
        End Try
    End Sub
#End Region

#Region "EXCLUIR OS ITENS DA CONFERENCIA"
    ''' <summary>
    ''' Deletes every item of the conference in one statement after confirmation; no renumbering is
    ''' needed because no items remain.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If MsgBox("Confirma Exclusão de Todos os Itens da Conferência?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Loading_Inicia(False)
            Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "(CD_CONFERENCIA = " & ed_Solicitacao.Text & ") ")
            Loading_Fim(False)

            'INICIALIZAR VARIÁVEIS APÓS EXCLUSÃO DO REGISTRO
            Carrega_Totais_Itens()

            ' Novo(2) closes the item recordset and returns the form to new-item mode, as after a
            ' single delete.
            Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
