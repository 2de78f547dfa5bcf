' Keeps the TBL_MATERIAIS_CME_EMPRESA rows that belong to one material or service code. Each row
' holds an empresa code, an optional filial, the two codes txt_CME_DUF and txt_CME_FUF, and an
' item number that is counted per material. Load reads the user's permissions and calls Novo(0),
' so the form opens in inclusion mode. Shown then either loads one record by Codigo_Pesquisado, or
' copies the header from the calling form and fills the grid. Toolbar clicks send their shortcut
' key through SendKeys, so every action is dispatched by the form KeyDown handler. Controla_Botoes
' sets the mode from the TbPermissoes flags, and the shared recordset
' frm_Materiais_CME_Empresa_Itens is opened by Localizar, written by Gravar and closed by Novo(2)
' or FormClosed.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Filial
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.BD.Tabelas

Public Class frm_Materiais_CME_Empresa
    ''' <summary>
    ''' Stays open between calls. Localizar opens it on one row of SEL_MATERIAIS_CME_EMPRESA with a
    ''' dynamic cursor and a pessimistic lock. Gravar either updates that current row or appends a
    ''' new one with AddNew. Novo(2) and FormClosed close it. Load gives it the connection and a
    ''' client cursor, and Gravar's Open call passes no connection, so it depends on that setup.
    ''' </summary>
    Dim frm_Materiais_CME_Empresa_Itens As New ADODB.Recordset
    ''' <summary>
    ''' Load gives it the connection and a client cursor, and FormClosed closes it and releases it
    ''' together with the other recordsets.
    ''' </summary>
    Dim frm_Materiais_CME_Empresa_Total As New ADODB.Recordset
    ''' <summary>
    ''' Holds one permission row with the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, filled by
    ''' Get_Permissao_Usuario in Load. Controla_Botoes, Relatorio and FormClosing read these fields
    ''' directly, so they all assume Load has already opened this recordset on a row.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Index of the grid row to select again after Carrega_Grid_Itens rebinds the grid. The grid
    ''' double-click sets it, and Excluir moves it back one row after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Name of the form that opened this one, copied from the global frm_Nome in Shown.
    ''' Carrega_Dados_Cabecalho and the item numbering in Gravar act only on "frm_Materiais" or
    ''' "frm_Servicos". Any other value, including the empty start value, leaves the header and
    ''' ed_Item as they are.
    ''' </summary>
    Dim frm_Chamou_Detalhamento As String = ""
    'Historico de Alteracao
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Two snapshots of the screen data, used for the change history. Controla_Botoes(1) resets
    ''' both to one element. Mode 4 compares the current snapshot with the previous one and then
    ''' shifts current into previous. A previous array of length 1 means there is no baseline yet,
    ''' so nothing is logged.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String


#Region "Procedimentos"

    ''' <summary>
    ''' Builds a permission query for this form's Name and the logged-in Codigo_Usuario and opens it
    ''' into TbPermissoes. It then appends " - SOMENTE LEITURA" to the window title when all three
    ''' of insert, delete and alter are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As System.Byte
        Try
            '******************************************************************************************
            'Rotina de Captura das Permissões para Acesso ao Formulário
            '******************************************************************************************

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Comando As String

            'Verifica as Permissões do Usuário para o Formulário
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a usable RecordCount and lets the fields be read
                ' straight after Abrir_RecordSet returns.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The view row is matched by the form's Name and the user code, so each form and
                ' user pair has its own row of flags.
                Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " &
                          "(DS_NOMEFORM = '" & Name & "') AND " &
                          "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Name,
                                         0,
                                         TbPermissoes,
                                         Comando)
                Comando = String.Empty
                ' The form is read-only only when all three flags are False; a single True flag
                ' keeps the normal title.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                   (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                   (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Text += " - SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Fills the toolbar icons by position from the shared frm_Principal.img_Menus list. The
    ''' indexes are positions in that list, so reordering the list changes which icon each button
    ''' shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        '**************************************************************
        'Carrega as Imagens contidas na barra de Botões do Formulário
        '**************************************************************

        Try
            'Carrega a Imagens dos Botões do Form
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
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 sets inclusion mode, 3 sets alteration mode and 4 sets view mode after a record is
    ''' shown; any other value only updates the status text. When the user has none of the three
    ''' permissions, the first branch locks the fields and disables Novo, Salvar, Editar and Excluir
    ''' whatever Comando says. In that case btn_Cancelar and the history snapshot are left
    ''' untouched.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As System.Byte)
        '**********************************************************************
        'Habilita/Desabilita os botões de acordo com a Opção Selecionada(Menu)
        '**********************************************************************

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Testa as Permissões de Acesso ao Formulário
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' Throughout this method Habilita_Campo(2, Me) goes with Salvar disabled and
                ' Habilita_Campo(1, Me) goes with Salvar enabled.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In inclusion mode Excluir is enabled along with Salvar. On a record with
                        ' no numeric lbl_ID, Excluir only asks "Cancelar Cadastro?" and then
                        ' restarts inclusion.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        'Limpa Vetores Historico de Alteracoes
                        ReDim Vetor_Dados_Atual(0)
                        ' With both vectors back at one element, the next mode-4 call sees Length
                        ' 1 and records no history. The first snapshot after a new entry therefore
                        ' only becomes the baseline.
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' New CancelEventArgs passed to the Validating call below; its Cancel
                        ' result is never read, so an unknown company does not block inclusion
                        ' mode.
                        Dim Args_Validacao As New ComponentModel.CancelEventArgs()
                        'Quando for inclusão do 1 - Traz a empresa que esta no menu principal.
                        frm_Principal.st_Status.Text = "Buscando dados da Empresa."
                        Application.DoEvents()
                        ' A new item starts with the company chosen in the main menu. The
                        ' Validating handler is called directly so that lbl_Empresa is filled, or
                        ' the field is marked, without the user leaving the box.
                        txt_Empresa.Text = Codigo_Empresa
                        Call txt_Empresa_Validating(Me, Args_Validacao)
                        ' Clears txt_DescCampo, the value the Validating handlers compare against
                        ' so they can skip a field that has not changed.
                        txt_DescCampo = ""

                        If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR nothing changes here. Alterar can only get this far
                        ' when btn_Editar is enabled, and mode 4 enables it only with that
                        ' permission.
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
                        ' View mode locks every field and offers Novo and Editar only by
                        ' permission. Salvar, Excluir and Cancelar stay off until the user picks
                        ' an action.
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

                        ' Snapshots the screen as loaded. If an earlier snapshot exists, both are
                        ' handed to Grava_Vetor_Dados_Tela, keyed by table and lbl_ID, and the
                        ' current one then becomes the baseline. For example, opening record 10
                        ' sets the baseline. Editing and saving runs Localizar again, and its
                        ' mode-4 call finds that baseline and logs the difference under ID 10.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CME_EMPRESA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the record is stored before printing. A new record is saved with Gravar(0)
    ''' without asking, and printing stops if lbl_ID is still not numeric, which means validation
    ''' blocked the save. An existing record being edited (btn_Editar disabled) prompts to save, but
    ''' only for users with X_ALTERAR.
    ''' </summary>
    Private Sub Relatorio()
        '******************************************************
        'Monta os parametros para Impressão do Relatório
        '******************************************************

        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If (btn_Editar.Enabled = False) Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) _
                        = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Shows the print settings dialog before the report is prepared.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'SELECIONANDO OS DADOS DA PESQUISA DA REQUISIÇÃO PARA IMPRESSÃO AO CRISTAL REPORT
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_MATERIAL} = " + ed_Material.Text
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub Alterar()
        '*************************************************************
        'Implementação das Regras para Alterar um Registro Existente
        '*************************************************************

        Try
            ' The shortcut key also reaches this method, so the button state is checked here. Edit
            ' mode starts only when mode 4 has enabled Editar.
            If btn_Editar.Enabled = False Then Exit Sub

            '******************************************************
            'Sisteme Entra em Modo de Alteração
            '******************************************************
            Controla_Botoes(3)

            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' A stored record (numeric lbl_ID) is discarded by reloading it from the database. An unsaved
    ''' entry is cleared with Type_Cast and put back into inclusion mode, which fills in the menu
    ''' company again.
    ''' </summary>
    Private Sub Cancelar()
        '************************************************************************
        'Cancela as Alterações que não Foram Salvas
        '************************************************************************

        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Localizar reads the global Codigo_Pesquisado and sets it back to 0, so it must
                ' be set just before each call.
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub Excluir()
        '**********************************************************************
        'Implementação das Regras para Excluir um Registro Existente
        '**********************************************************************

        Try
            ' Guarded the same way as Alterar because the Excluir shortcut calls this method
            ' directly.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' For a stored record the confirmation defaults to No (DefaultButton2). After
            ' confirmation the row is deleted, the remaining items are renumbered, and the grid is
            ' reloaded. For an unsaved entry the prompt only decides whether to drop what was
            ' typed.
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " + lbl_Empresa.Text + "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title
                          ) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)
                ' The delete targets CD_MATERIAL plus CD_ITEM rather than CD_ID. Val turns
                ' non-numeric text into 0.
                Call Deleta_Dados("TBL_MATERIAIS_CME_EMPRESA", "(CD_MATERIAL = " & Val(ed_Material.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' After the grid reloads, selection moves to the row that came before the deleted
                ' one.
                Linha_Atual -= 1
                ' Renumbering has to run after the delete and before the grid reloads. Otherwise
                ' the grid would show the gap left in CD_ITEM.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' The grid reloads here for both outcomes. Novo(2) then skips the save prompt, closes
            ' the item recordset (dropping its position on the deleted row) and starts a new
            ' entry.
            Call Carrega_Grid_Itens()

            '*****************************************************
            'Sistema Entra em Modo de Inclusão
            '*****************************************************
            Call Novo(
                2)

            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Validates the required fields, writes through frm_Materiais_CME_Empresa_Itens, and then
    ''' reloads the saved row with Localizar. The caller learns of failure only through the marks
    ''' left on frm_Principal.ErrorProvider.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As System.Byte)
        '***************************************************************************************
        'Dispara os Métodos de Validação e Grava os Dados do Cadastro
        '***************************************************************************************
        Try
            ' Salvar is enabled only in modes 1 and 3 with permission, so this check also blocks
            ' the Salvar shortcut in view mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab moves focus off the current box, which fires that box's Validating
            ' handler. The DoEvents that follows lets the keystroke be processed, so the field is
            ' marked or cleared before the checks below.
            SendKeys.Send("{TAB}")

            '********************************************************
            'Validação dos Campos Obrigatórios do Cadastro
            '********************************************************
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each required box that is not numeric gets an error mark. Verifica_ErrorProvider
            ' then checks the provider for the whole form, so marks already left by the Validating
            ' lookups also stop the save.
            If IsNumeric(txt_CME_FUF.Text) = False Then
                Call Provider_Erro(
                frm_Principal.ErrorProvider, txt_CME_FUF, "Código da Natureza Fora da UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_CME_DUF.Text) = False Then
                Call Provider_Erro(
                frm_Principal.ErrorProvider, txt_CME_DUF, "Código da Natureza Dentro da UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(
                frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any remaining mark stops the save, shows a warning and moves focus to a marked
            ' field; no database work has been done at this point.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '********************************************
            'Inicia a Gravação dos Dados
            '********************************************
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Comando_SQL As String
            With frm_Materiais_CME_Empresa_Itens
                ' When nothing is loaded, the table is opened filtered on material 0. This gives
                ' an updatable recordset, carrying only rows with that code, on which AddNew can
                ' append.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Comando_SQL = "SELECT * FROM DBO.TBL_MATERIAIS_CME_EMPRESA WHERE (CD_MATERIAL = 0)"
                    .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Comando_SQL = String.Empty
                End If
                'Com "AddNew".
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Select Case frm_Chamou_Detalhamento
                        Case "frm_Materiais"
                            ' The item number comes from Busca_MaxItem over CD_ITEM, limited to
                            ' the calling form's code. When opened from the search, neither case
                            ' matches and ed_Item keeps its text.
                            ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CME_EMPRESA", "CD_MATERIAL = " & Val(frm_Materiais.txt_Codigo.Text))
                        Case "frm_Servicos"
                            ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CME_EMPRESA", "CD_MATERIAL = " & Val(frm_Servicos.txt_Codigo.Text))
                    End Select
                End If

                ' For an existing record these assignments change the current row that Localizar
                ' opened, in place. The text values are converted by the field types when Update
                ' runs.
                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                ' An empty or blank filial is stored as DBNull, not as an empty string. Localizar
                ' treats both null and 0 as having no filial.
                .Fields("CD_FILIAL").Value = If(Not String.IsNullOrWhiteSpace(txt_Filial.Text), txt_Filial.Text, DBNull.Value)
                .Fields("DS_FILIAL").Value = lbl_Filial.Text
                .Fields("CD_CME_DUF").Value = txt_CME_DUF.Text
                .Fields("CD_CME_FUF").Value = txt_CME_FUF.Text
                ' The timestamp comes from the server through Busca_DataHora_Servidor with format
                ' code 4, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            '********************************************
            'Finaliza a Gravação dos Dados
            '********************************************
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's key is read with Busca_Identity straight after Update. Both branches
            ' then reload through Localizar, so the labels, grid and mode 4 show the stored values
            ' and take the history snapshot.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_CME_EMPRESA")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            ' When the global X_Novo_Registro_Item is True, the Novo shortcut is sent, so the form
            ' moves straight on to another new item after each save.
            If X_Novo_Registro_Item = True Then SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The pending edit is cancelled only when the recordset is open and on a row. This
            ' keeps a failed Update from leaving that row in edit mode for the next Gravar.
            If frm_Materiais_CME_Empresa_Itens.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not frm_Materiais_CME_Empresa_Itens.BOF AndAlso Not frm_Materiais_CME_Empresa_Itens.EOF Then frm_Materiais_CME_Empresa_Itens.CancelUpdate()
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Loads one row of the SEL_MATERIAIS_CME_EMPRESA view by CD_ID. A Codigo_Pesquisado of 0 means
    ''' nothing was chosen, and the screen is left as it is.
    ''' </summary>
    Private Sub Localizar()
        '*****************************************************************************
        'Faz a busca do Registro selecionado
        '*****************************************************************************
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The screen is cleared first, so a column that is null in the new row shows blank
            ' instead of the previous record's value.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With frm_Materiais_CME_Empresa_Itens
                ' Closing before reopening also ends the lock that the previous open held on its
                ' row.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Dim Comando_SQL As String
                Comando_SQL = "SELECT * FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The global is reset straight after use, so a later call that does not set it
                ' exits at the guard above.
                Codigo_Pesquisado = 0
                Comando_SQL = String.Empty

                ' No matching row leaves the cleared screen in view mode. Loading_Fim is called
                ' here because the normal path leaves that call to Carrega_Grid_Itens.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' The IsNumeric, IsDate and IsDBNull checks skip null columns, so those boxes keep
                ' the blank that Type_Cast set.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    ed_Material.Text = .Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(.Fields("CD_EMPRESA").Value) Then
                    txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                End If

                ' A filial of 0 is treated like null and leaves the box empty, matching Gravar's
                ' rule of storing DBNull when no filial is typed.
                If IsNumeric(.Fields("CD_FILIAL").Value) AndAlso .Fields("CD_FILIAL").Value <> 0 Then
                    txt_Filial.Text = .Fields("CD_FILIAL").Value
                End If

                If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                    txt_CME_DUF.Text = .Fields("CD_CME_DUF").Value
                End If

                If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                    txt_CME_FUF.Text = .Fields("CD_CME_FUF").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then
                    lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                End If

                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then
                    lbl_Filial.Text = .Fields("DS_FILIAL").Value
                End If

                If IsDBNull(.Fields("DS_CME_DUF").Value) = False Then
                    lbl_CME_DUF.Text = .Fields("DS_CME_DUF").Value
                End If

                If IsDBNull(.Fields("DS_CME_FUF").Value) = False Then
                    lbl_CME_FUF.Text = .Fields("DS_CME_FUF").Value
                End If
            End With

            ' The order matters: header, then grid for the loaded ed_Material, then mode 4. The
            ' history snapshot in mode 4 should see the fully loaded screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 comes from the shortcut and from Load. It honours btn_Novo and, while a record is
    ''' open for editing or inclusion (btn_Editar disabled), offers to save it first. A save that
    ''' leaves error marks cancels the switch. Comando 2 comes from Excluir and skips the prompt,
    ''' but closes the item recordset so the next Gravar opens an empty one.
    ''' </summary>
    Private Sub Novo(ByVal Comando As System.Byte)
        '******************************************************
        'Implementação das Regras para Incluir Novo Registro
        '******************************************************

        Try
            '********************************************************************
            'Sistema Sai do Modo de Alteração, e Volta para o Modo de Inclusão. 
            '********************************************************************
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            '******************************************************
            'Valida Gravação de Registro Aberto
            '******************************************************
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Modes 1 and 3 both disable btn_Editar, so this test means a record is being
                ' edited or entered.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) _
                    = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Gravar returns nothing, so errors still on the provider are the only
                        ' sign that the save failed.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            If (Comando = 2) Then
                ' Once closed, the next Gravar takes its closed-state branch and opens the table
                ' filtered on material 0.
                If frm_Materiais_CME_Empresa_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then frm_Materiais_CME_Empresa_Itens.Close()
            End If

            '******************************************************
            'Sisteme Entra em Modo de Inclusão
            '*****************************************************
            Call Type_Cast(Me)
            ' Type_Cast clears the screen before mode 1 fills in the menu company and resets the
            ' history vectors.
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Copies the material or service code, its description, its registration date and its user
    ''' from the caller's form. The date falls back to the server date (format code 1) when the
    ''' caller's label does not hold a date, for example on a parent not yet saved.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        '*************************************
        'Carrega dados da tela de cabeçalho
        '*************************************
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Select Case frm_Chamou_Detalhamento
                Case "frm_Materiais"
                    ed_Material.Text = frm_Materiais.txt_Codigo.Text
                    lbl_Material.Text = frm_Materiais.txt_Material.Text
                    'Carrega a Data de Hj.
                    If IsDate(frm_Materiais.lbl_DtCadastro.Text) Then
                        ' Formatted as dd/MM/yyyy so the box always shows day, month and year in
                        ' that order, whatever the regional settings.
                        ed_DtEmissao.Text = Format(CDate(frm_Materiais.lbl_DtCadastro.Text), "dd/MM/yyyy")
                    Else
                        ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
                    End If
                    ed_Usuario.Text = frm_Materiais.lbl_Usuario.Text
                Case "frm_Servicos"
                    ed_Material.Text = frm_Servicos.txt_Codigo.Text
                    lbl_Material.Text = frm_Servicos.txt_Servico.Text
                    'Carrega a Data de Hj.
                    If IsDate(frm_Servicos.lbl_DtCadastro.Text) Then
                        ed_DtEmissao.Text = Format(CDate(frm_Servicos.lbl_DtCadastro.Text), "dd/MM/yyyy")
                    Else
                        ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
                    End If
                    ed_Usuario.Text = frm_Servicos.lbl_Usuario.Text
            End Select

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Fills the grid with every item of the current material in CD_ITEM order, through a DataSet
    ''' and a BindingSource. An empty ed_Material becomes 0 through Val.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim dt = New DataSet
            Dim Bd As New BindingSource
            Dim Comando As String
            Comando = "SELECT * FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            '-----------------------------------------------------------------------------------------------------
            'Inicializando o Select dos Itens no Banco de dados
            '-----------------------------------------------------------------------------------------------------
            Call Set_Data_Pesquisa(Comando, dt, "SEL_MATERIAIS_CME_EMPRESA", 0)
            Bd.DataSource = dt
            ' DataMember uses the table name given to Set_Data_Pesquisa, so the two strings must
            ' stay the same.
            Bd.DataMember = dt.Tables("SEL_MATERIAIS_CME_EMPRESA").TableName
            dgv_Detalhamento.DataSource = Bd

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' A Linha_Atual of 0 keeps the default selection of the first row; otherwise row 0
                ' is deselected and the remembered row is selected.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows.Item(0).Selected() = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected() = True
                End If
            End If

            Call Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the material's CD_ITEM values to 1..n in their current order. For example, items
    ''' 1, 2 and 4 left after deleting 3 become 1, 2 and 3, and only the row holding 4 actually
    ''' changes. Rows are read in ascending order and each new number is at most the old one, so
    ''' each UPDATE's WHERE, matched on the old number, finds one row when numbers are distinct.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbCreal_Empresa As New ADODB.RecordsetClass
            Dim Comando As String

            With TbCreal_Empresa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                'Busca os Itens do Material para Renumeração
                Comando = "SELECT * FROM DBO.TBL_MATERIAIS_CME_EMPRESA WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") ORDER BY CD_ITEM"
                ' The rows are read into a client-side cursor, and the UPDATEs go through the
                ' connection. The loop therefore walks the old numbers as first read, unaffected
                ' by its own changes.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                     Name,
                                     0,
                                     TbCreal_Empresa,
                                     Comando)
                Comando = String.Empty

                Dim I As Integer

                If .RecordCount > 0 Then
                    I = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CME_EMPRESA SET CD_ITEM = " & CStr(I) & " WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I += 1
                        .MoveNext()
                    Loop
                End If

                .Close()

            End With

            TbCreal_Empresa = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Sets the alignment of the first three column headers. AutoGenerateColumns is switched off
    ''' before the first grid load in Shown, so binding fills only the designer's columns, including
    ''' DS_FILIAL, which Load hides for non-service callers.
    ''' </summary>
    Private Sub Alinha_Header()
        '******************************************************
        'Alinhando Headers da Tela de Pesquisa
        '******************************************************
        Try
            '-------------------------
            'Alinhamento dos Headers
            '-------------------------
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

#End Region

#Region "Formulário"

    ''' <summary>
    ''' Closes all three recordsets, which ends the lock on the loaded row, and then passes the form
    ''' to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_CME_Empresa_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '**************************************************************
        'Linhas de Desbloqueio do Registro Quando a Tela For Fechada
        '**************************************************************

        Try
            '******************************************************
            'Desbloqueia a Edição do Registro
            '******************************************************
            If frm_Materiais_CME_Empresa_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then frm_Materiais_CME_Empresa_Itens.Close()
            frm_Materiais_CME_Empresa_Itens = Nothing

            If frm_Materiais_CME_Empresa_Total.State = ADODB.ObjectStateEnum.adStateOpen Then frm_Materiais_CME_Empresa_Total.Close()
            frm_Materiais_CME_Empresa_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Single dispatcher for every action, whether typed or sent by the toolbar through SendKeys.
    ''' It accepts only unshifted keys matching the global Cd_* codes. For keys typed inside child
    ''' boxes to reach this form-level handler, the form's KeyPreview must be set. Handled stays
    ''' False so the key still reaches the focused control.
    ''' </summary>
    Private Sub frm_Materiais_CME_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '******************************************************
        'Apresentação dos Tipos de Teclas usadas com Atalhos
        '******************************************************

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Moving focus first fires the Validating handler of the box being left, before
                ' the mode changes.
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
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
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_CME_EMPRESA", "SEL_MATERIAIS_CME_EMPRESA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, so the unsaved-record prompt applies to the Sair key
                ' as well.
                Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub frm_Materiais_CME_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        '*********************************************************************
        'Tratamento para Tecla Enter Funcionar como Tab entre os Campos do Form
        '*********************************************************************

        Try
            ' Passes each typed character to Enter_Tab, so Enter moves between fields like Tab.
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Coming from the search with a code, the record loads directly and the window is not
    ''' maximized. frm_Chamou_Detalhamento stays empty on that path, so the header comes only from
    ''' the loaded row and Gravar's numbering switch matches neither case.
    ''' </summary>
    Private Sub frm_Materiais_CME_Empresa_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '*************************************************
        'Inicialização após a Renderização do Formulário
        '*************************************************

        Try
            '****************************************************************************
            'Determina qual Formulário está Chamando a Tela
            '****************************************************************************
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                '*************************************************************************************************
                'Se veio da Pesquisa(Através do Menu Suspenso ou no Item) já traz o Registro Carregado na Tela
                '*************************************************************************************************
                Call Alinha_Header()
                Call Localizar()
                Exit Sub
            End If

            ' The global frm_Nome is overwritten by the lookup buttons, so it is copied here
            ' before any lookup can change it.
            frm_Chamou_Detalhamento = frm_Nome

            '----------------------------------------
            'Alinha os Headers do Grid de Detalhamento
            '----------------------------------------
            Call Alinha_Header()

            'Carrega os Dados do Cabeçalho.
            Call Carrega_Dados_Cabecalho()

            'Carrega o Grid de Detalhamento.
            Call Carrega_Grid_Itens()

            WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The order matters: permissions are loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes, and both recordsets get their connection before Gravar can open one.
    ''' </summary>
    Private Sub frm_Materiais_CME_Empresa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '*************************************************************************
        'Carrega as permissões de acesso do usuário logado ao Formulário
        '*************************************************************************

        Try
            '***************************************************************
            'Variável para Captura das Permissões de Acesso ao Programa
            '***************************************************************
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            '***************************
            'Carrega as Dicas da Barra
            '***************************
            Call Dicas_BarraMenu(Me, bar_Menu)

            '****************************************************
            'Carrega Imagens da Barra no Objeto Imagem do Form
            '****************************************************
            Call Carrega_Imagens()

            '*********************************************
            'Carrega Configurações de Fontes nos Campos
            '*********************************************
            Call Carrega_Configuracoes_Formulario(Me)

            '*******************************
            'Cria os Objetos da Barra de Status
            '*******************************
            Call Cria_TxtFoco(Me)

            ' Client-side cursors give usable RecordCount values. Gravar and Localizar open these
            ' recordsets without naming a connection, so they rely on this setting.
            frm_Materiais_CME_Empresa_Itens.ActiveConnection = ConexaoBd.CnBanco
            frm_Materiais_CME_Empresa_Itens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            frm_Materiais_CME_Empresa_Total.ActiveConnection = ConexaoBd.CnBanco
            frm_Materiais_CME_Empresa_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            '**********************************************************************************
            'Sistema é Colocado em Modo de Inclusão de Registro pela Predefinição.
            '**********************************************************************************
            Call Novo(0)

            ' The filial box, its button, its label and the grid column are shown only when the
            ' caller is frm_Servicos. frm_Nome is read here at Load time, before Shown copies it.
            ' With the box hidden its text stays empty, so Gravar stores DBNull for the filial.
            If frm_Nome <> "frm_Servicos" Then
                txt_Filial.Enabled = False
                txt_Filial.Visible = False
                btn_Filial.Enabled = False
                btn_Filial.Visible = False

                Label5.Visible = False

                dgv_Detalhamento.Columns("DS_FILIAL").ReadOnly = True
                dgv_Detalhamento.Columns("DS_FILIAL").Visible = False
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Only users with alter rights are asked, and only while a record is open for editing or
    ''' inclusion. Cancel is the default button. After Yes the close is cancelled if Gravar left
    ''' error marks, so a failed save keeps the form open. After No the provider is cleared, so the
    ''' check on the last line lets the form close.
    ''' </summary>
    Private Sub frm_Materiais_CME_Empresa_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '********************************************************************************************
        'Validação para gravar o Formulário aberto antes de fechar. Só efetua se tiver Acesso a Alterar
        '********************************************************************************************
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            '----------------------------------------
                            'O frm_Pricipal (MDI) possui COM FOCUS!.
                            '----------------------------------------
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' ADO field names are not case-sensitive, so "X_Alterar" above reads the same flag
                ' as "X_ALTERAR" elsewhere.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

#End Region

#Region " ToolBar "

    ''' <summary>
    ''' Each toolbar button sends its own shortcut key, named by Busca_Descricao_Tecla, so clicks
    ''' and keystrokes share the path through the form KeyDown handler and its checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        '*****************************************
        'Simula o Evento Newclick pela Tecla de Atalho
        '*****************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        '********************************************
        'Simula o Evento EditClick pela Tecla de Atalho
        '********************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        '**********************************************
        'Simula o Evento DeleteClick pela Tecla de Atalho
        '**********************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        '**********************************************
        'Simula o Evento PrintClick pela Tecla de Atalho
        '**********************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        '***********************************************
        'Simula o Evento SaveClick pela Tecla de Atalho
        '***********************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        '***************************************************
        'Simula o Evento CancelClick pela Tecla de Atalho
        '***************************************************
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        '*************************************************
        'Simula o Evento HelpClick pela Tecla de Atalho
        '*************************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        '*****************************************
        'Simula o Evento InfoClick pela Tecla de Atalho
        '*****************************************

        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '**************************************************
        'Simula o Evento ExitClick pela Tecla de Atalho
        '**************************************************

        Try
            ' Goes through KeyDown, which calls Me.Close and so raises the unsaved-record prompt
            ' in FormClosing.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

#End Region

#Region "Controles da Tela"

    ''' <summary>
    ''' Takes the CD_ID of the current row and remembers its index, so the row can be selected again
    ''' after Localizar rebinds the grid. Any unsaved changes on screen are replaced without a
    ''' prompt.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub txt_CME_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.GotFocus

        ' ComFocus receives the description shown for this box while it has focus.
        Call ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)

    End Sub

    Private Sub txt_CME_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.LostFocus

        Call SemFocus(Me, txt_CME_FUF, 1)

    End Sub

    Private Sub txt_CME_FUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_FUF.KeyDown

        Try
            ' The lookup key Cd_Campo_Pesq opens the same search as the button next to the box.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_CME_FUF_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Numeros maps each typed character code to the character allowed through, and the result
    ''' replaces the key that was pressed.
    ''' </summary>
    Private Sub txt_CME_FUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_FUF.KeyPress

        '*********************************************
        'Autoriza a Digitação somente de Números 
        '*********************************************

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Skips the lookup when the text equals txt_DescCampo. A numeric code is looked up in TBL_CME
    ''' with CD_TRANSACAO = 2 and X_FATURAMENTO = 1. Not found sets an error mark and Cancel, which
    ''' keeps focus in the box. Found fills the description and clears the mark. Non-numeric text
    ''' clears both, so a missing code is caught only by Gravar's required check.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_FUF.Validating

        Try
            If txt_CME_FUF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_FUF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                Application.DoEvents()

                '********************************************                                                 
                'Verifica se Existe a Natureza Cadastrada 
                '********************************************
                Dim TbCad_Personagens As New ADODB.RecordsetClass
                Dim Comando As String
                With TbCad_Personagens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_FUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Name,
                                         0,
                                         TbCad_Personagens,
                                         Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME_FUF.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                TbCad_Personagens = Nothing

            Else

                lbl_CME_FUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' A numeric empresa code is required before the search opens. The two CME buttons both open
    ''' frm_PesqCME and differ only in the suffix they add to frm_Nome.
    ''' </summary>
    Private Sub btn_CME_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_FUF.Click

        Try
            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            frm_Nome = Name & "_CME_FUF"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus

        Call ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)

    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus

        Call SemFocus(Me, txt_CME_DUF, 1)

    End Sub

    ''' <summary>
    ''' Enter on this box asks to save, with No as the default; the form's Enter_Tab handling runs
    ''' from KeyPress, after this KeyDown. The lookup key opens the search, as on the other box.
    ''' </summary>
    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_DUF.KeyDown

        Try
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            ElseIf e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_DUF_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_DUF.KeyPress

        '*********************************************
        'Autoriza a Digitação somente de Números 
        '*********************************************

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same checks as txt_CME_FUF_Validating, against the same TBL_CME filter, but for this box and
    ''' its label.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating

        Try
            If txt_CME_DUF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_DUF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                Application.DoEvents()

                '********************************************                                                 
                'Verifica se Existe a Natureza Cadastrada 
                '********************************************
                Dim TbCad_Personagens As New ADODB.RecordsetClass
                Dim Comando As String
                With TbCad_Personagens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Name,
                                         0,
                                         TbCad_Personagens,
                                         Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME_DUF.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                TbCad_Personagens = Nothing

            Else

                lbl_CME_DUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click

        Try
            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' The "_CME_DUF" suffix is what distinguishes this call from the other CME button's
            ' call to the same search form.
            frm_Nome = Name & "_CME_DUF"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' History exists only for stored records, so the button does nothing until lbl_ID holds a
    ''' numeric key.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus


        ' Unlike the CME boxes, this box and the filial box pass 1 as ComFocus's last argument.
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus


        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus

        Call SemFocus(Me, txt_Empresa, 1)

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus

        Call SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress

        '*********************************************
        'Autoriza a Digitação somente de Números 
        '*********************************************

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress

        '*********************************************
        'Autoriza a Digitação somente de Números 
        '*********************************************

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' An empty box gets an error mark but does not set Cancel, so the user can still leave it.
    ''' Unchanged text (equal to txt_DescCampo) skips the lookup. A numeric code is looked up in
    ''' TBL_EMPRESAS, and an unknown code sets Cancel to keep focus. Any other text clears the name
    ''' and marks the box.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try
            'Vazio
            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            End If

            ' The empty test comes before this one, so an empty box is always marked even when it
            ' has not changed.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                '********************************************                                                 
                'Verifica se Existe como Empresa Cadastrado 
                '********************************************
                Dim TbCad_Personagens As New ADODB.RecordsetClass
                Dim Comando As String
                With TbCad_Personagens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Comando = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                         Name,
                                         0,
                                         TbCad_Personagens,
                                         Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                TbCad_Personagens = Nothing

            Else

                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The label is cleared before the lookup, so it never keeps an old name. The filial is fetched
    ''' through FilialRepositorio by filial and empresa codes. Non-numeric empresa text makes CInt
    ''' throw, which goes to Trata_Erros with the label left blank.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try
            'Inalterado.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            lbl_Filial.Text = ""

            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim oRepositorio As New FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                Dim Filial As Filial = oRepositorio.ObterFilial(CInt(txt_Filial.Text), CInt(txt_Empresa.Text))

                ' An unknown filial clears the box and warns without setting Cancel, so focus can
                ' move on, and Gravar then stores DBNull.
                If Filial Is Nothing Then
                    txt_Filial.Text = ""
                    MsgBox("Nenhuma Filial encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                lbl_Filial.Text = Filial.NomeFilial
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        Try
            'Traz a pesquisa

            frm_Nome = Name
            ' Setting frm_Nome to this form's Name before opening the shared search is the only
            ' setup this call makes.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try
            'Traz a pesquisa
            frm_Nome = Name
            ' Same pattern as btn_Empresa_Click, opening the filial search instead.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        Finally

        End Try
    End Sub
End Class
