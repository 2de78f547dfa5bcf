' Maintains the item list of one production table, the rows of
' TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS whose CD_TABELA is the lbl_Cod shown
' on frm_Materiais_Ordem_Producao_Tabela_Producao. That parent form must stay open, because its
' controls supply the parent key and the header fields. The Shown handler loads permissions and
' settings, starts a blank entry with Novo(0), then fills the header and the grid. Double-clicking
' a grid row sets the global Codigo_Pesquisado and calls Localizar, which reopens the shared
' recordset TbTabela_Consumo_Itens on that item and copies it into the fields; Gravar writes
' through the same recordset and then calls Localizar again. The toolbar buttons only send
' shortcut keystrokes, so mouse and keyboard both reach the actions through the form's KeyDown
' handler.
Imports ADODB

Public Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos
    ''' <summary>
    ''' The one recordset used for reads and writes. Localizar closes and reopens it on a single
    ''' item through the SEL_ view, and Gravar writes the edited fields into whatever row it holds.
    ''' Gravar opens it itself when it is closed. Novo(2) closes it so that the next save starts
    ''' from a freshly opened set.
    ''' </summary>
    Private TbTabela_Consumo_Itens As New Recordset
    ''' <summary>
    ''' Filled in the Shown handler before any button logic runs. Controla_Botoes, Relatorio and
    ''' FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so they fail into their
    ''' Catch blocks if the permission load did not produce a row.
    ''' </summary>
    Private TbPermissoes As New Recordset ' Tabela Que contem as Permissões do Usuário para Funções da Empresa.
    ''' <summary>
    ''' Grid row index remembered by the double-click handler. Carrega_Grid_Itens reselects it when
    ''' it is above zero, and Excluir decrements it after a delete. For example, deleting the item
    ''' at index 3 leaves 2, so the row just above the deleted one is highlighted after the reload.
    ''' </summary>
    Private Linha_Atual As Integer

    'Controle de Almoxarifado.
    Private Usa_Controle_por_Lote As Byte
    ''' <summary>
    ''' Set to 1 or 0 by Carrega_Configuracoes_Empresa from the company's
    ''' X_USA_CONTROLE_ALMOXARIFADO flag, alongside the lot flag above. Both keep their Byte default
    ''' of 0 if that load fails.
    ''' </summary>
    Private Usa_Controle_por_Almoxarifado As Byte
    Private Cod_Almoxarifado_Padrao As String = ""
    Private Ds_Almoxarifado_Padrao As String = ""

    'Configuração do Usuário.
    Private X_Permitir_Usuario_Almoxarifado As Boolean = True

    'Controla Log Alteração.
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Change-log snapshots of the screen. Controla_Botoes(1) shrinks both to one element.
    ''' Controla_Botoes(4) captures the screen into Vetor_Dados_Atual, hands both arrays to
    ''' Grava_Vetor_Dados_Tela when Vetor_Dados_Anterior holds more than one element, and then keeps
    ''' the new capture as the baseline for the next comparison.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes for this form's Name and the current user through the
    ''' SEL_PESQUISA_PERMISSOES_USUARIOS view. When insert, delete and alter are all denied, it
    ''' appends a read-only marker to the window title. The Shown handler loads permissions through
    ''' Procedures.Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' 3 is adUseClient. A client-side cursor is what gives RecordCount a real value in
                ' the methods that test it.
                .CursorLocation = 3
                ' Permission rows are keyed by the form's Name property, so renaming the form
                ' changes which permission row is found.
                Dim Consulta As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Consulta)
                Consulta = String.Empty

                ' The three flags are combined with And, so the title changes only when every one
                ' of them is False. If any single permission is granted, the title stays as it is.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            ' Appends the name of the failing method to the message before passing it to the
            ' shared error routine, together with the form name.
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Takes button images by fixed position from frm_Principal.img_Menus. The indices must match
    ''' the order of that shared image list, so inserting an image there shifts every picture here.
    ''' Index 3 is not used by this form.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            'ATRIBUI O ARQUIVO contendo as imagens do Menus
            bar_Menu.ImageList = frm_Principal.img_Menus

            '*************************************************************************
            'ATRIBUI IMAGENS AOS BOTÕES PARA UTILIZAÇÃO DOS SEUS DETALHAMENTOS
            '*************************************************************************

            'INSERIR NOVO REGISTRO.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)

            'EDITAR REGISTRO CORRENTE.
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)

            'EXCLUIR REGISTRO CORRENTE.
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)

            'IMPRIME OS DADOS DA TELA CORRENTE
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

            'GRAVA DADOS DA TELA CORRENTE NO BANCO DE DADOS
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)

            'CANCELA A EDIÇÃO
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)

            'AJUDA
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)

            'INFORMAÇÕES SOBRE AS TABELAS DO BANCO DE DADOS.
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)

            'SAIR
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            'Historico dos Cadastros.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode code: 1 for a new entry, 3 for editing, 4 for
    ''' browsing after a load, save or cancel. When the user has none of the three permissions,
    ''' fields and action buttons are disabled whatever code is passed. With any other code, only
    ''' the status text changes.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' The read-only test comes before the mode switch, so a user with no permissions never
            ' reaches the snapshot logic in mode 4.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                'DESABILITA CAMPOS PARA EDIÇÃO.
                Call Procedures.Habilita_Campo(2, Me)

                'BOTÕES...
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' There is no case for 2; Novo(2) passes 2 only to itself and then calls this
                ' method with 1.
                Select Case Comando

                    Case 1 'INCLUIR NOVO REGISTRO.

                        'HABILITA CAMPOS PARA EDIÇÃO.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)

                            'BOTÕES...
                            btn_Salvar.Enabled = True
                            ' In insert mode Excluir is enabled so the user can abandon the
                            ' unsaved entry. Excluir treats a non-numeric lbl_ID as a cancel and
                            ' asks "Cancelar Cadastro?" instead of deleting.
                            btn_Excluir.Enabled = True

                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False 'flag X_INCLUIR proibido inclusão
                            btn_Excluir.Enabled = False 'excluir também é inclusão
                        End If

                        'Limpando o Log de Historico Alterado.
                        ReDim Vetor_Dados_Atual(0)
                        ' Both arrays go back to one element, so the next mode-4 pass only records
                        ' a baseline and does not log the new entry against the previously shown
                        ' record.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()
                        frm_Principal.ErrorProvider.Clear() 'apaga erros

                    ' Edit mode changes nothing when X_ALTERAR is False, so the buttons keep the
                    ' state from the previous mode.
                    Case 3

                        'testa alterar ok
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            'testa excluir ok
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                        End If

                    ' Besides cancelling, this is the mode Localizar uses after loading a record,
                    ' including right after Gravar saves.
                    Case 4 '  Cancelar / Avançar a ultimo/ Gravar / Excluir / Abandono

                        'DESABILITA CAMPOS PARA EDIÇÃO.
                        Call Procedures.Habilita_Campo(2, Me)

                        'testa incluir ok
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        ' Salvar and Excluir are both off in browse mode, so Gravar and Excluir,
                        ' which check these buttons first, do nothing until the user presses Novo
                        ' or Editar.
                        btn_Salvar.Enabled = False
                        'testa alterar ok
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear() 'Apaga erros

                        ' Must run after the fields are filled, because the snapshot is taken from
                        ' the screen. Example: opening an item stores a baseline and logs nothing,
                        ' since the arrays were last reset to one element. Editing and saving then
                        ' reaches mode 4 again through Localizar, which compares the new screen
                        ' with that baseline under lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current capture becomes the baseline for the next change on the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' An unsaved entry is saved first. If lbl_ID is still not numeric afterwards, because
            ' Gravar stopped on validation or permission, no report is opened.
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button means the form is in insert or edit mode, since
                    ' modes 1 and 3 disable it and mode 4 enables it when altering is allowed.
                    ' Novo and FormClosing use the same test to decide whether to offer a save.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is a global string built from the parent key in ed_Material. CLng
            ' raises on an empty or non-numeric key, and the Catch then reports it before any
            ' report opens.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_TABELA} = " & CLng(ed_Material.Text)
            Call Procedures.Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' The keyboard shortcut reaches this method even when the button is greyed out, so the
            ' button state doubles as the permission guard.
            If btn_Editar.Enabled = False Then Exit Sub

            'CONTROLE DOS BOTÕES.
            Call Controla_Botoes(3)

            ' Quantity is focused instead of the product field, so editing starts at the value
            ' most likely to change.
            If txt_NrQuantidade.Enabled = True Then txt_NrQuantidade.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database by its item number, which discards
            ' unsaved edits. An unsaved entry is reset to a blank new entry instead.
            If IsNumeric(lbl_ID.Text) Then
                ' Codigo_Pesquisado is a shared global; Localizar reads it and clears it, so it
                ' must be set immediately before each call.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
                Formata_Campos()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' Same guard as in Alterar; the Excluir shortcut arrives here regardless of the button
            ' state.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then
                ' vbDefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete anything.
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Procedures.Loading_Inicia(False)
                Call Procedures.Deleta_Dados("TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS", "(CD_ID = " & lbl_ID.Text & ")")
                ' Starting from 0 this becomes -1, and Carrega_Grid_Itens then selects nothing
                ' because it acts only on values above zero.
                Linha_Atual = Linha_Atual - 1
                ' Renumbering runs before the grid reload, so the grid shows the compacted item
                ' numbers.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Grid_Itens()
            ' Novo(2) closes the shared recordset, which still points at the deleted row, and
            ' skips the save prompt and button check that Novo(0) applies.
            Call Novo(2)

            If txt_NrQuantidade.Enabled = True Then txt_NrQuantidade.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            '*************************************************
            'VERIFICA ESTADO DO BOTÃO SALVAR E CONTROLE PELO X_INCLUIR OU X_ALTERAR (INCLUSO PARA GERAR PERMISSÃO NO CONTROLE DE SENHAS)
            '*************************************************
            If btn_Salvar.Enabled = False Then Exit Sub

            ' SendKeys.Send only queues the Tab. It is processed when messages are pumped, for
            ' example by the DoEvents below, so the focused field's Validating runs before the
            ' error check further down.
            SendKeys.Send("{TAB}") 'PARA QUE TANTO SALVAR_CLICK COMO DGV_CONSULTA_CELLENTER EXECUTE A FUNÇAO DE VALIDAR
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '*************************************************
            'VALIDAÇÃO DOS CAMPOS OBRIGATÓRIOS
            '*************************************************
            If CDbl(txt_NrQuantidade.Text) <= 0 Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) Else Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' These checks only place marks on the shared ErrorProvider. The decision to stop is
            ' made by Verifica_ErrorProvider below, which also sees marks left earlier by the
            ' field Validating handlers.
            If Not IsNumeric(txt_Produto.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            '*************************************************
            'VERIFICA SE HÁ ALGUMA OUTRA INSTÂNCIA (DOCUMENTOS AUXILIARES) DO ERROPROVIDER MARCADA (ERRO HÁ CORRIGIR)
            '**************************************************************************************************
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                ' Nothing is written. Focus moves to the first flagged control, and the recordset
                ' is left as it was.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            '**********************************************************
            'INICIA GRAVAÇÃO, VERIFICA SE É RELACIONAMENTO, ALTERAÇÃO OU INCLUSÃO
            '**********************************************************
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Procedures.Loading_Inicia(False)

            Dim Consulta As String = ""
            ' A closed recordset means no item is loaded, either on the first save or after
            ' Novo(2). The filter CD_TABELA = 0 opens the base table with its columns so that
            ' AddNew below has a writable set.
            If TbTabela_Consumo_Itens.State = ADODB.ObjectStateEnum.adStateClosed Then
                Consulta = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS WHERE (CD_TABELA = 0)"
                ' No connection is passed here, so the open relies on the ActiveConnection and
                ' client cursor set in the Shown handler.
                TbTabela_Consumo_Itens.Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Consulta = String.Empty
            End If

            ' A non-numeric lbl_ID marks a new entry; Localizar fills lbl_ID with CD_ID once a row
            ' is loaded. After Novo(0) the recordset may still be open on the last item, and
            ' AddNew appends a new row to it.
            If IsNumeric(lbl_ID.Text) = False Then
                TbTabela_Consumo_Itens.AddNew()
                TbTabela_Consumo_Itens.Fields("CD_USUARIO").Value = Codigo_Usuario
                ' The new item number comes from Busca_MaxItem over CD_ITEM, scoped to the
                ' parent's key. It is shown in ed_Item before being written to CD_ITEM below.
                ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS", "CD_TABELA = " & frm_Materiais_Ordem_Producao_Tabela_Producao.lbl_Cod.Text)
            End If

            ' ed_Material holds the parent key that Carrega_Dados_Cabecalho copied from the parent
            ' form's lbl_Cod.
            TbTabela_Consumo_Itens.Fields("CD_TABELA").Value = ed_Material.Text 'Tabela Consumo ID
            TbTabela_Consumo_Itens.Fields("CD_ITEM").Value = ed_Item.Text 'Item
            TbTabela_Consumo_Itens.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            ' Formata_Campos writes the value with culture-dependent separators, and CDbl parses
            ' it back under the same culture. For example, 2.5 is stored as 2.5 whether it was
            ' shown as "2.50000" or "2,50000".
            TbTabela_Consumo_Itens.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
            TbTabela_Consumo_Itens.Fields("CD_MATERIAL").Value = txt_Produto.Text
            ' Lot and warehouse are optional: a numeric code is stored, anything else, including
            ' an empty box, becomes NULL.
            If IsNumeric(txt_Lote.Text) Then
                TbTabela_Consumo_Itens.Fields("CD_LOTE").Value = txt_Lote.Text
            Else
                TbTabela_Consumo_Itens.Fields("CD_LOTE").Value = DBNull.Value
            End If

            If IsNumeric(txt_Almoxarifado.Text) Then
                TbTabela_Consumo_Itens.Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
            Else
                TbTabela_Consumo_Itens.Fields("CD_ALMOXARIFADO").Value = DBNull.Value
            End If

            ' An observation made only of spaces is stored as NULL, not as blanks.
            If Trim(txt_OBS.Text) <> "" Then
                TbTabela_Consumo_Itens.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbTabela_Consumo_Itens.Fields("DS_OBS").Value = DBNull.Value
            End If


            ' An empty or non-numeric cost makes CDbl raise. The Catch below then cancels the
            ' pending row, so nothing partial is written.
            TbTabela_Consumo_Itens.Fields("VL_CUSTO_UNITARIO").Value = CDbl(txt_VlCusto_Unitario.Text)
            ' The update time comes from the database server rather than from the client clock.
            TbTabela_Consumo_Itens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            ' Until this call the AddNew or field edits are only pending in the recordset; this is
            ' the step that writes them.
            TbTabela_Consumo_Itens.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."


            ' A new row gets its CD_ID from Busca_Identity and shows it in lbl_ID. Both branches
            ' then reload by item number, which refreshes labels, grid and buttons and, through
            ' mode 4, records the change log.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            ' Sends the Novo shortcut so the form moves to a blank entry after saving. When the
            ' user may alter, Localizar has just enabled Editar, so Novo(0) skips its save prompt.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Discards the pending AddNew or edits so the shared recordset is not left with a
            ' half-written row.
            If TbTabela_Consumo_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then TbTabela_Consumo_Itens.CancelUpdate()
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads one item, identified by the parent's lbl_Cod and the item number in Codigo_Pesquisado.
    ''' It reads through the SEL_ view, which also supplies the descriptions and login names shown
    ''' in the labels. It then refreshes the header and grid and switches to browse mode.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Returns immediately when no code has been set, so a stray call after the global was
            ' cleared does nothing.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            ' Runs before filling because the loads below write only the fields whose columns hold
            ' values. Any field not reset here would keep the previous item's text when the new
            ' row has NULL there.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Procedures.Loading_Inicia(False)

            Dim Consulta As String
            ' ADO raises an error when Open is called on an already open recordset, so it is
            ' closed first.
            If TbTabela_Consumo_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then TbTabela_Consumo_Itens.Close()
            ' CLng raises on a non-numeric parent key or search code, and the Catch reports it
            ' before anything is loaded.
            Consulta = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS WHERE (CD_TABELA = " & CLng(frm_Materiais_Ordem_Producao_Tabela_Producao.lbl_Cod.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ")"
            TbTabela_Consumo_Itens.Open(Consulta, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Clearing the global here stops a later call from loading the same item again by
            ' accident.
            Codigo_Pesquisado = Nothing
            Consulta = String.Empty

            ' With no matching row the form is put in browse mode with the fields as Type_Cast
            ' left them, and the loading indicator is closed before returning.
            If TbTabela_Consumo_Itens.RecordCount <= 0 Then
                Call Controla_Botoes(4)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' Setting lbl_ID to the numeric CD_ID is what makes Gravar, Cancelar, Excluir and
            ' Relatorio treat the form as holding a saved record.
            If IsNumeric(TbTabela_Consumo_Itens.Fields("CD_ID").Value) Then lbl_ID.Text = (TbTabela_Consumo_Itens.Fields("CD_ID").Value)
            If IsNumeric(TbTabela_Consumo_Itens.Fields("CD_ITEM").Value) Then ed_Item.Text = (TbTabela_Consumo_Itens.Fields("CD_ITEM").Value)

            If IsNumeric(TbTabela_Consumo_Itens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = (TbTabela_Consumo_Itens.Fields("NR_QUANTIDADE").Value)
            If IsNumeric(TbTabela_Consumo_Itens.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = (TbTabela_Consumo_Itens.Fields("CD_MATERIAL").Value)
            If IsNumeric(TbTabela_Consumo_Itens.Fields("CD_LOTE").Value) Then txt_Lote.Text = (TbTabela_Consumo_Itens.Fields("CD_LOTE").Value)
            If IsNumeric(TbTabela_Consumo_Itens.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = (TbTabela_Consumo_Itens.Fields("CD_ALMOXARIFADO").Value)
            If IsNumeric(TbTabela_Consumo_Itens.Fields("VL_CUSTO_UNITARIO").Value) Then txt_VlCusto_Unitario.Text = (TbTabela_Consumo_Itens.Fields("VL_CUSTO_UNITARIO").Value)

            ' Text columns are tested with IsDBNull because IsNumeric would reject them.
            If Not IsDBNull(TbTabela_Consumo_Itens.Fields("DS_OBS").Value) Then txt_OBS.Text = (TbTabela_Consumo_Itens.Fields("DS_OBS").Value)

            If IsDate(TbTabela_Consumo_Itens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = (TbTabela_Consumo_Itens.Fields("DT_CADASTRO").Value)
            If IsDate(TbTabela_Consumo_Itens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = (TbTabela_Consumo_Itens.Fields("DT_ATUALIZACAO").Value)

            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbTabela_Consumo_Itens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = (TbTabela_Consumo_Itens.Fields("DS_LOGIN").Value)
            If Not IsDBNull(TbTabela_Consumo_Itens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = (TbTabela_Consumo_Itens.Fields("DS_LOGINAT").Value)

            If Not IsDBNull(TbTabela_Consumo_Itens.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = (TbTabela_Consumo_Itens.Fields("DS_MATERIAL").Value)
            If Not IsDBNull(TbTabela_Consumo_Itens.Fields("DS_LOTE").Value) Then lbl_Lote.Text = (TbTabela_Consumo_Itens.Fields("DS_LOTE").Value)
            If Not IsDBNull(TbTabela_Consumo_Itens.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = (TbTabela_Consumo_Itens.Fields("DS_ALMOXARIFADO").Value)

            'Carrega Cabeçalho.
            Call Carrega_Dados_Cabecalho()
            ' The grid is refreshed on every load so it shows the saved values after Gravar.
            Call Carrega_Grid_Itens()
            ' Browse mode is set after every field is filled, because mode 4 takes the change-log
            ' snapshot from the screen. Formata_Campos runs after the snapshot.
            Call Controla_Botoes(4)
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a request from the user: it needs Novo enabled and offers a save while editing.
    ''' Comando 2 comes from Excluir: it closes the recordset and skips the checks. Both then reset
    ''' the fields, format the numeric boxes and enter insert mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' The Novo shortcut arrives even when the button is disabled, so this check
                ' enforces X_INCLUIR for keyboard use.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                ' Closing here makes the next Gravar reopen an empty set instead of holding the
                ' row that was just deleted.
                If TbTabela_Consumo_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then TbTabela_Consumo_Itens.Close()
            End If

            Call Type_Cast(Me)
            ' Formatting after the reset puts zeros in the quantity and cost boxes, so CDbl in
            ' Gravar has a number to parse even if the user never edits them.
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the parent form's key, table name, date and user into this form's header. Gravar,
    ''' Carrega_Grid_Itens, Atualiza_Item and Relatorio all read the key from ed_Material, so this
    ''' must run before any of them.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Material.Text = frm_Materiais_Ordem_Producao_Tabela_Producao.lbl_Cod.Text
            lbl_Tabela.Text = frm_Materiais_Ordem_Producao_Tabela_Producao.txt_Tabela.Text

            ' The parent's registration date is shown as dd/MM/yyyy. When that label does not hold
            ' a date, for example while the parent is unsaved, the server date from
            ' Busca_DataHora_Servidor(1) is used instead.
            If IsDate(frm_Materiais_Ordem_Producao_Tabela_Producao.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Materiais_Ordem_Producao_Tabela_Producao.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_Materiais_Ordem_Producao_Tabela_Producao.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reloads every item of the current parent, ordered by CD_ITEM, into a new DataSet and binds
    ''' it to the grid through a BindingSource. It then highlights the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' CLng raises on an empty parent key, and the Catch then reports it with the grid
            ' unchanged.
            Dim Consulta As String = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS WHERE (CD_TABELA = " & CLng(ed_Material.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Procedures.Loading_Inicia(False)

            Call Procedures.Set_Data_Pesquisa(Consulta, ds, "SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS").TableName
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Only indices above zero are reapplied, so a remembered first row, or the -1 left
                ' after deleting it, keeps the grid's default selection. An index at or past
                ' RowCount makes Rows() raise, and control goes to the Catch.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    ' Setting Selected only highlights the row; it does not move CurrentRow, which
                    ' the double-click handler reads.
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Procedures.Loading_Fim(False)
            Consulta = String.Empty
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the parent's items as 1, 2, 3… in their current CD_ITEM order, using one UPDATE
    ''' per row. Example: after deleting item 3 from 1, 2, 3, 4, 5, the rows become 1, 2, 3, 4, and
    ''' old 4 and 5 become 3 and 4.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim TbItem As Recordset = New Recordset
            Dim Consulta As String
            ' CLng raises on an empty parent key, and then nothing is renumbered.
            Dim Cd_Tabela As Long = CLng(ed_Material.Text)

            With TbItem
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Consulta = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS WHERE (CD_TABELA = " & Cd_Tabela & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbItem, Consulta)
                Consulta = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()
                    ' Ascending order guarantees each new number is at most the old one. Rows with
                    ' smaller old numbers have already been moved below the current counter, so
                    ' the WHERE on the old number cannot catch a row that was already renumbered.
                    Do While Not .EOF

                        CnBanco.Execute("UPDATE DBO.SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS SET CD_ITEM = " & Item & " WHERE (CD_TABELA = " & Cd_Tabela & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        Item = Item + 1

                        .MoveNext()
                    Loop
                End If
                .Close()
            End With

            ' Only the reference is dropped here; the recordset itself was closed just above.
            TbItem = Nothing

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets header alignment by column position, so it needs the grid's designer columns to exist
    ''' and to be in this order. Turning AutoGenerateColumns off before binding keeps the grid to
    ''' those columns instead of adding one for every column of the view.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the company's lot and warehouse control flags into the two Byte fields, as 1 or 0. If
    ''' no company row matches Codigo_Empresa, reading the fields raises and both flags keep their
    ''' default 0.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Tb_Empresa As Recordset = New Recordset
            Dim Consulta As String = ""

            With Tb_Empresa
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Consulta = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Empresa, Consulta)
                Consulta = String.Empty

                'Verifica de Utiliza Controles de Estoque por Lote.
                If .Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                'Verifica de Utiliza Controles de Estoque por Almoxarifado.
                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                .Close()
            End With

            Tb_Empresa = Nothing

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Carrega_Configuracoes_Filial()

    End Sub

    ''' <summary>
    ''' Reads whether the current user may enter a warehouse. If no user row matches,
    ''' X_Permitir_Usuario_Almoxarifado keeps its initial True.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim Tb_Usuario As Recordset = New Recordset
            Dim Consulta As String = ""

            With Tb_Usuario
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Consulta = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Usuario, Consulta)
                Consulta = String.Empty
                If .RecordCount > 0 Then
                    ' The column value is assigned directly, so a NULL in this column makes the
                    ' assignment fail into the Catch.
                    X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
                End If
                .Close()
            End With

            Tb_Usuario = Nothing

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Turns anything non-numeric in quantity or unit cost into 0, then reformats both. Quantity
    ''' gets 5 decimals and cost gets 7, with thousands grouping. Example: 1234.5 becomes
    ''' "1,234.50000" as quantity and "1,234.5000000" as cost, with the separators taken from the
    ''' current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0
            If Not IsNumeric(txt_VlCusto_Unitario.Text) Then txt_VlCusto_Unitario.Text = 0

            'Formata os Valores em Exibição.
            txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
            txt_VlCusto_Unitario.Text = Format(CDbl(txt_VlCusto_Unitario.Text), "#,#######0.0000000")
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes both recordsets if they are still open and drops the references before handing the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbTabela_Consumo_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then TbTabela_Consumo_Itens.Close()
            TbTabela_Consumo_Itens = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' All actions are dispatched from here, whether they come from a real key or from the
    ''' keystrokes the toolbar buttons send. Each branch fires only without Shift, runs one action
    ''' and exits.
    ''' </summary>
    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            '*************************************************************
            'TECLA: 'NOVO" - INSERIR NOVO REGISTRO.
            '*************************************************************
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Leaving Handled False lets the key continue to the focused control after the
                ' action runs.
                e.Handled = False
                ' Focus is moved before Novo runs, so the Validating of the field being left fires
                ' first.
                If txt_NrQuantidade.Enabled = True Then txt_NrQuantidade.Focus()
                Call Novo(0)
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'GRAVAR" - GRAVAR REGISTRO.
            '*************************************************************
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'IMPRIMIR" - IMPRIMIR DADOS 
            '*************************************************************
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'EDITAR" - ALTERAR REGISTRO CORRENTE
            '*************************************************************
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'EXCLUIR" - DELETAR O REGISTRO CORRENTE.
            '*************************************************************
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'CANCELAR" - CANCELA AS AÇÕES AO PRESSIONAR A TECLA CORRESPONDENTE
            '*************************************************************
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_NrQuantidade.Enabled = True Then txt_NrQuantidade.Focus()
                Call Cancelar()
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'INFOTAB" - Abre formulario com informações sobre as tabelas e colunas deste cadastro.
            '*************************************************************
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the base table that Gravar writes and the view that Localizar and
                ' the grid read.
                Call Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS", "SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO_ITENS")
                Exit Sub
            End If

            '*************************************************************
            'TECLA: 'CLOSE" - FECHA O FORMULÁRIO CORRENTE
            '*************************************************************
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Runs for every key character on the form. Per its comment, this is what turns Enter
            ' into Tab across the fields.
            Call Procedures.Enter_Tab(Me, e) 'ENTER VIRA TAB.

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            ' Permissions are loaded first because the calls below, and Novo through
            ' Controla_Botoes, read TbPermissoes.
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me) 'Verifica as permissões do usuário.
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu) 'Habilita/Desabilita Botões Conf. Permissões
            Call Carrega_Imagens() 'Carrega Imagens: Menu, Botoes e LovButtons.
            Call Procedures.Carrega_Configuracoes_Formulario(Me) 'Carrega o Menu e Botões Personalizados.
            Call Carrega_Configuracoes_Empresa() 'Carrega Configurações Pessoais.
            Call Carrega_Configuracoes_Usuario() 'Carrega Configurações do Usuário.
            Call Procedures.Cria_TxtFoco(Me) 'Cria Label e Paths para Objetos

            'CONECTA O RECORDSET AO BANCO DE DADOS
            TbTabela_Consumo_Itens.ActiveConnection = CnBanco
            TbTabela_Consumo_Itens.CursorLocation = 3 'USE CURSOR CLIENT.

            ' Novo(0) returns at once if btn_Novo is disabled at this point, and then insert mode
            ' is not set here.
            Call Novo(0) ' Cria um novo.

            ' When a caller has set frm_Nome to CHAMOU_CADASTRO and a positive Codigo_Pesquisado,
            ' that item is opened directly. Localizar already loads the header and grid, so the
            ' method returns, skipping the header alignment and maximizing below.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            ' Must run before the first grid load so AutoGenerateColumns is off when the data is
            ' bound.
            Call Alinha_Header() ' Alinha os Nomes das Colunas do Grid
            Call Carrega_Dados_Cabecalho() ' Apresenta o Cadastro Pai
            Call Carrega_Grid_Itens() ' Carrega os itens do Cadastro

            ' The window is maximized only after the data is loaded.
            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The unsaved-changes check is made only for users who may alter records; others close
            ' without a prompt or an ErrorProvider check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Editar button means insert or edit mode, the same test Relatorio and
                ' Novo use.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbAbortRetryIgnore + vbQuestion + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancel keeps the form open and leaves the edits in place.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                            ' A successful save ends in browse mode, which disables Salvar. A
                            ' Salvar button that is still enabled therefore means Gravar stopped,
                            ' so the form stays open with the edits.
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case vbNo
                            'Usuário não quer salvar.
                            frm_Principal.ErrorProvider.Clear() 'Apaga erros
                            ' The form is disposed here only when the MDI parent itself is
                            ' closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                'testa se tem algum erro pendente no provider
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Sends the shortcut key configured for Novo so the KeyDown handler runs the action.
            ' The other toolbar handlers below work the same way with their own shortcuts, so
            ' changing a shortcut changes the button too.
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Editar) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Salvar) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

#Region "Grid"
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' An empty grid has no CurrentRow, so the handler returns before reading it.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The grid must expose a column named CD_ITEM. Its value is the item number Localizar
            ' uses together with the parent key.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            ' Remembered so the reload inside Localizar highlights the same row again.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

#End Region

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        ' Each field's focus handlers pass a hint text to ComFocus on entry and call SemFocus on
        ' exit.
        Call Procedures.ComFocus(Me, txt_NrQuantidade, "Informe a Quantidade.", 0)

    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call Procedures.SemFocus(Me, txt_NrQuantidade, 1)

    End Sub

    Private Sub txt_NrQuantidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown

        ' F5 opens the lot stock query from the quantity box. Unlike btn_Lote_Click, it sets
        ' frm_Chamou rather than frm_Nome and does not require a product code.
        If e.KeyCode = Keys.F5 Then
            frm_Chamou = Me.Name
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If

    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress

        ' Typing a quantity is blocked until a numeric product code is entered, so quantity cannot
        ' be filled before the product.
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If
        ' The key character is replaced by what NumerosD returns, given the character and the
        ' control's current text. Per its comment, this limits input to digits and a comma.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text)) 'SOMENTE NUMEROS E VIRGULA

    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        ' Reformats both numeric boxes each time the quantity is left. It never sets e.Cancel, so
        ' leaving the field is never blocked.
        Call Formata_Campos()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history is opened only for a saved record, since it needs the CD_ID shown in
        ' lbl_ID.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Me.Name
            ' Sets frm_Nome to this form's name before opening the material search.
            Call Procedures.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call Procedures.ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'SOMENTE NUMEROS
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            ' The search key configured in Cd_Campo_Pesq opens the same lookup as the button. The
            ' lot and warehouse fields do the same with their buttons.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            ' An empty code only sets an error mark; e.Cancel is not set, so focus can still leave
            ' the field.
            If txt_Produto.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to the global txt_DescCampo is accepted without a lookup.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Produto.Text) = True Then

                'Aviso de Progresso.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Dim Consulta As String

                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The code is matched as CD_MATERIAL, as a barcode or as an identification
                    ' code, and is limited to materials valid for the current branch.
                    ' CD_FILIAL_MATERIAL must be NULL, equal to the branch, or hold it in a
                    ' semicolon list. Example: branch 2 matches "2", "1;2", "2;5" and "1;2;5", but
                    ' not "12" or "1;12".
                    Consulta = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Consulta)
                    Consulta = String.Empty

                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid code is entered or the
                        ' text is changed.
                        e.Cancel = True

                    Else

                        lbl_Produto.Text = (.Fields("DS_MATERIAL").Value)
                        ' When several rows match, the first returned fills the label. The box
                        ' then holds the real material code even if a barcode or identification
                        ' code was typed, so Gravar stores CD_MATERIAL.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value 'Caso seja pesquisado pelo Código de Barras.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                'Fecha a Tabela se estiver Aberta e libera a área de trabalho.
                Tb = Nothing

            Else

                ' A non-numeric code clears the description and marks the error without
                ' cancelling.
                lbl_Produto.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        Call Procedures.ComFocus(Me, txt_Lote, "Código do Lote.", 0)

    End Sub

    Private Sub txt_Lote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Lote_Click(sender, e)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'SOMENTE NUMEROS

    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        Call Procedures.SemFocus(Me, txt_Lote, 1)

    End Sub

    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating

        Try

            ' Text equal to the global txt_DescCampo is accepted without a lookup, as in the
            ' product field.
            If txt_Lote.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Lote.Text) = True Then

                'Aviso de Progresso.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Dim Consulta As String

                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The lot is looked up by its code alone, without a filter on the product.
                    Consulta = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Consulta)
                    Consulta = String.Empty

                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' An unknown lot code keeps focus in the box, as for the product.
                        e.Cancel = True

                    Else

                        lbl_Lote.Text = (.Fields("DS_LOTE").Value)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                'Fecha a Tabela se estiver Aberta e libera a área de trabalho.
                Tb = Nothing

            Else

                ' The lot is optional. Clearing it, or entering anything non-numeric, removes the
                ' description and any error mark, and Gravar then stores NULL.
                lbl_Lote.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try


    End Sub

    Private Sub lkb_Lote_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked

        ' Opens the lot registry in modal mode with the caller's context in the shared globals.
        ' The current lot code is passed when numeric, and the field's current error text is kept
        ' in txt_Provider.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Lote.Text) Then Codigo_Pesquisado = txt_Lote.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        Call Procedures.CentraMDIFilho_Modal(frm_Lotes)

    End Sub

    Private Sub btn_Lote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lote.Click

        Try

            ' The lot stock search opens only after a numeric product code has been entered.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call Procedures.ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter without Ctrl offers to save the item, with No as the default button. Ctrl+Enter
        ' skips the prompt, while Shift+Enter still shows it.
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                'Deseja Salvar o Registro?
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If
        End If
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        Call Procedures.ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)

    End Sub

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Almoxarifado_Click(sender, e)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))) 'SOMENTE NUMEROS

    End Sub

    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        Call Procedures.SemFocus(Me, txt_Almoxarifado, 1)

    End Sub

    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating

        Try

            If txt_Almoxarifado.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Almoxarifado.Text) = True Then

                'Aviso de Progresso.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Dim Consulta As String = ""

                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The warehouse must belong to the current company and branch, so a code valid
                    ' elsewhere is rejected here.
                    Consulta = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Consulta)
                    Consulta = String.Empty

                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' An unknown warehouse code keeps focus in the box.
                        e.Cancel = True

                    Else

                        lbl_Almoxarifado.Text = (.Fields("DS_ALMOXARIFADO").Value)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                'Fecha a Tabela se estiver Aberta e libera a área de trabalho.
                Tb = Nothing

            Else

                ' The warehouse is optional, like the lot. A non-numeric or empty value clears the
                ' description and the error mark, and Gravar then stores NULL.
                lbl_Almoxarifado.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub lkb_Almoxarifado_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Almoxarifado.LinkClicked

        'Redireciona para o formulário de almoxarifados.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' The current code is passed only when it is numeric, and the field's current error text
        ' is saved so it can be restored after the modal form closes.
        If IsNumeric(txt_Almoxarifado.Text) Then Codigo_Pesquisado = txt_Almoxarifado.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Almoxarifado))

        'Carrega o Cadastro de Almoxarifados.
        Call Procedures.CentraMDIFilho_Modal(frm_Materiais_Almoxarifado)

        ' When the box holds the global txt_DescCampo text, the saved error text is put back and
        ' no lookup is made.
        If txt_Almoxarifado.Text = txt_DescCampo Then
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, txt_Provider, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        'Revalida o Cadastro.
        If IsNumeric(txt_Almoxarifado.Text) Then
            ' Reruns the Validating logic on the code that may have been changed in the registry.
            ' Valida.Cancel is not read afterwards; the effect comes from the label and error mark
            ' the handler sets.
            Dim Valida As New System.ComponentModel.CancelEventArgs
            Call txt_Almoxarifado_Validating(Me, Valida)
            txt_Almoxarifado.Focus()
        End If

    End Sub

    Private Sub btn_Almoxarifado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click

        Try

            ' The warehouse search sets frm_Nome to the form name plus "_Almoxarifado", while the
            ' product search sets the plain form name.
            frm_Nome = Me.Name & "_Almoxarifado"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlCusto_Unitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Unitario.GotFocus
        Call Procedures.ComFocus(Me, txt_VlCusto_Unitario, "Valor Custo Unitário.", 0)

    End Sub

    Private Sub txt_VlUnitario_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCusto_Unitario.KeyDown

        Try
            If IsNumeric(txt_Produto.Text) Then
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.CrLf + "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlCusto_Unitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Unitario.KeyPress
        ' Typing a unit cost is blocked until a numeric product code is entered, as for the
        ' quantity.
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text)) 'SOMENTE NUMEROS E VIRGULA

    End Sub

    Private Sub txt_VlCusto_Unitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Unitario.LostFocus
        Call Procedures.SemFocus(Me, txt_VlCusto_Unitario, 1)
    End Sub


End Class
