' Maintains the Pix keys of one entity: the opener sets cdEntidade and dsEntidade, Novo copies
' them into the screen, and the entity code's TextChanged reloads the grid of that entity's keys.
' Toolbar buttons send the configured shortcut keys, which KeyDown routes to Novo, Gravar,
' Alterar, Excluir and Cancelar. The permission row in TbPermissoes, loaded first in Load, decides
' which buttons Controla_Botoes enables. TbChaves is shared by Localizar, which opens it on the
' chosen key, and Gravar, which updates that row or reopens an empty query to add one. Closing is
' refused while the entity has keys but none is marked as default.
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_ChavesPix

    ''' <summary>
    ''' Stays open for the form's whole life because Controla_Botoes and FormClosing read its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR fields on every call; FormClosed closes it.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset ' Tabela que irá receber as permissões liberadas para este usuário

    ''' <summary>
    ''' Open state carries meaning: Localizar leaves it positioned on the loaded key so Gravar can
    ''' update that row in place, and Novo(2) closes it so the next Gravar reopens it empty for an
    ''' insert.
    ''' </summary>
    Dim TbChaves As New ADODB.Recordset ' Tabela que rebecerá os dados filtrados da tabela

    ''' <summary>
    ''' Refilled on every Carrega_Grid; it is cleared first because a data adapter Fill adds rows to
    ''' the existing table rather than replacing them.
    ''' </summary>
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Recreated on each Carrega_Grid from the ADODB connection string, so the grid is read through
    ''' OleDb while edits go through ADODB.
    ''' </summary>
    Dim Dt_Adapter As OleDb.OleDbDataAdapter
    Private myDA As SqlClient.SqlDataAdapter
    Private myDataSet As DataSet

    ''' <summary>
    ''' Set by the caller before use; Novo copies it into txt_CdEntidade after clearing the fields,
    ''' which is what triggers the grid reload.
    ''' </summary>
    Public cdEntidade As Integer
    Public dsEntidade As String

    ''' <summary>
    ''' Builds a query on the permission view for this form's name and the logged-in user, opens it
    ''' into TbPermissoes, and marks the caption " - SOMENTE LEITURA" when include, delete and alter
    ''' are all False; Load fills TbPermissoes through Get_Permissao_Usuario.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' Monta Filtro para Pesquisar as Permissões deste Formulário liberadas para o Usuário Conectado
            With TbPermissoes
                ' A client-side cursor pulls the whole result to the client, which also lets
                ' RecordCount report a real count.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim xSQL As String
            xSQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                   "(DS_NOMEFORM = '" & Me.Name & "') AND " & _
                   "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing, TbPermissoes, xSQL)
            xSQL = String.Empty

            ' Only the current row is read, so the view is expected to return one row per form and
            ' user.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then Me.Text &= " - SOMENTE LEITURA"

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Icons are taken by position from the main form's shared image list, so these indexes must
    ''' follow the order of images in frm_Principal.img_Menus; reordering that list changes every
    ''' toolbar icon here.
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

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 is new mode (also reached after Cancelar and after a save), 3 is edit mode, 4 is
    ''' browse mode after Localizar; any other value leaves the buttons as they are.
    ''' Habilita_Campo(1, Me) is used where typing is allowed and Habilita_Campo(2, Me) where it is
    ''' not. btn_Editar being disabled is what Novo and FormClosing read as a pending unsaved entry.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        ' 1 - Opção Novo Selecionada (Leva também em consideração quando for selecionado a Opção Cancelar)
        ' 3 - Opção Alterar Selecionada

        ' 4 - DoubleClick

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Verifica se usuário tem Permissão para Incluir, Alterar ou Excluir no Form em Questão
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' With no include, delete or alter permission the screen stays read-only whatever
                ' Comando asks for.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando

                    Case 1 ' Opção NOVO Selecionada

                        ' In new mode btn_Excluir doubles as cancel: with txt_Codigo empty,
                        ' Excluir asks "Cancelar Cadastro?" instead of deleting.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Opção ALTERAR Selecionada

                        ' Without alter permission nothing changes, so Alterar has no visible
                        ' effect for that user.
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

                    ' Browse mode follows Localizar: the loaded key is locked, and saving or
                    ' deleting only becomes possible after Alterar switches to Comando 3.
                    Case 4 ' Duplo Clique no Grid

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

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Permissions must be loaded before anything else, because Controla_Botoes and FormClosing
    ''' read TbPermissoes without checking that it was opened.
    ''' </summary>
    Private Sub frm_ChavesPix_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            ' TbChaves gets its connection and cursor location here but is not opened; Gravar
            ' opens it on its first use.
            With TbChaves
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Buscando Dados da Entidade."
            Application.DoEvents()

            Dim e1 As New System.ComponentModel.CancelEventArgs

            cmbTipoChave.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the shortcut or button and first offers to save a pending entry; Gravar
    ''' passes 1 after a successful save, and this skips the prompt and leaves TbChaves open;
    ''' Excluir passes 2, which also closes TbChaves so the next Gravar reopens it empty for an
    ''' insert.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        ' Se Comando = 0 Então Opção Novo acionada Botões ou Teclas de Atalho
        ' Se Comando = 2 Então Opção Cancelar acionada Botões

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' Returns early when the user may not include or the form is already in new mode,
                ' since both leave btn_Novo disabled.
                If btn_Novo.Enabled = False Then Exit Sub
                ' Checa se Existe algo Pendete para ser Gravado no Banco de Dados
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        ' Gravar can stop on a validation error without saving; Novo continues and
                        ' clears the fields either way.
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Limpa Todos os Campos do Formulário
            Call Type_Cast(Me)

            ' Controla Botões de Acordo o Comando Selecionado (Teclado ou Botões)
            Call Controla_Botoes(1)

            If Comando = 2 Then
                If TbChaves.State = 1 Then TbChaves.Close()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' Restored after Type_Cast has cleared the fields; setting txt_CdEntidade fires its
            ' TextChanged, which reloads the entity's keys into the grid.
            txt_CdEntidade.Text = cdEntidade
            lbl_Entidade.Text = dsEntidade

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' btn_Editar is enabled only in browse mode with alter permission (Controla_Botoes case 4), so
    ''' editing always starts from a key loaded by Localizar.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            ' Função que controla os botões do Menu (Salvar, desabilitar campos)
            Call Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When an entity is known only the grid is reloaded, and the fields and buttons keep their
    ''' current state; without an entity the form is cleared and returned to new mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(txt_CdEntidade.Text) Then
                Carrega_Grid()
            Else
                ' Limpa Type Cast e Inicializa Variáveis e Controla Botões

                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A numeric txt_Codigo means a stored key is loaded, so it is deleted by primary key after a
    ''' confirmation that defaults to No; otherwise the unsaved entry is only discarded. Both paths
    ''' reload the grid and reset through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then

                ' Chama rotina de Banco de Dados para Deletar o Registro selecionado do Grid
                If MsgBox("Confirma Exclusão da Chave selecionada?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub


                Call Loading_Inicia(False)

                ' The key's numeric code is the only filter, so exactly the loaded record is
                ' targeted.
                Call Deleta_Dados("TBL_ENTIDADES_CHAVE_PIX", "(CD_ENTIDADES_CHAVE_PIX = " & txt_Codigo.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Carrega_Grid()
            ' Limpa Todos os Campos do Formulário
            Call Novo(2)

            ' Focus is set only when Novo left the type selector editable, which depends on
            ' include permission.
            If cmbTipoChave.Enabled = True Then cmbTipoChave.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order of checks: button guard, field formats by key type, remaining error marks, the
    ''' default-key rule, duplicate key within the entity, and only then the write. Validation
    ''' failures end the method before anything touches the database. A new key is inserted when
    ''' txt_Codigo is empty; otherwise the row TbChaves holds from Localizar is updated.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        ' bLimpaPadrao is set when the user agrees to move the default flag to this key;
        ' bTransacao tracks an open transaction so the Catch block knows to roll it back.
        Dim bLimpaPadrao As Boolean = False
        Dim bTransacao As Boolean = False

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The TAB is processed during the DoEvents below and moves focus out of the current
            ' control, so txt_Chave_Leave formats a phone or CPF/CNPJ before the checks read it.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Obriga o Preenchimento dos Campos Abaixo
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave, "", ErrorIconAlignment.MiddleLeft)

            ' An empty message is set on txt_Chave first, so only the checks that follow decide
            ' whether it carries an error.
            If IsNumeric(txt_CdEntidade.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_CdEntidade, Control), "Nenhuma entidade encontrada.", ErrorIconAlignment.MiddleLeft)
            If cmbTipoChave.SelectedIndex < 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, CType(cmbTipoChave, Control), "O Tipo de Chave Pix é obrigatória", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Chave.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Chave, Control), "A Chave Pix é obrigatória", ErrorIconAlignment.MiddleLeft)

            ' Combo index 0 is phone: parentheses and dash are removed and 9 to 11 digits must
            ' remain, e.g. "(11)98765-4321" becomes "11987654321", which has 11 digits and passes.
            ' Each format failure marks the field and leaves at once, before the summary message
            ' below.
            If cmbTipoChave.SelectedIndex = 0 Then
                If IsNumeric(txt_Chave.Text.Replace("(", "").Replace(")", "").Replace("-", "")) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Chave, Control), "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft) : Exit Sub
                If Len(txt_Chave.Text.Replace("(", "").Replace(")", "").Replace("-", "")) < 9 Or Len(txt_Chave.Text.Replace("(", "").Replace(")", "").Replace("-", "")) > 11 Then Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Chave, Control), "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft) : Exit Sub
            ElseIf cmbTipoChave.SelectedIndex = 1 Then
                ' Index 1 is e-mail; index 3 gets no format check here.
                If Funcoes.Valida_Email(txt_Chave.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Chave, Control), "Email informado é inválido", ErrorIconAlignment.MiddleLeft) : Exit Sub
            ElseIf cmbTipoChave.SelectedIndex = 2 Then
                ' Index 2 is CPF/CNPJ, chosen by length after removing dots and dashes:
                ' "12.345.678/0001-95" gives "12345678/000195", 15 characters, so it takes the
                ' CNPJ path with the slash stripped too; "123.456.789-09" gives 11 digits and
                ' takes the CPF path.
                If Len(txt_Chave.Text.Replace(".", "").Replace("-", "")) > 11 Then
                    If UtilitarioTexto.CnpjValido(txt_Chave.Text.Replace(".", "").Replace("-", "").Replace("/", "")) = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Chave, Control), "Nr. de CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft) : Exit Sub
                    End If
                Else
                    If CPF_Valido(txt_Chave.Text.Replace(".", "").Replace("-", "")) = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, CType(txt_Chave, Control), "Nr. de CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft) : Exit Sub
                    End If
                End If
            End If

            ' Checar a Validação Acima para Ir em Diante...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Reached when Verifica_ErrorProvider reports a control still carrying an error,
                ' such as a missing type or an empty key.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            ' cmbChavePadrao index 1 means default, and that index is stored as X_CHAVE_PADRAO.
            ' When another key of the entity is already default, No demotes this key to 0 and Yes
            ' defers clearing the other flags until the write.
            If cmbChavePadrao.SelectedIndex = 1 Then
                If Not ValidaChavePadrao() Then
                    If MsgBox("Já existe uma Chave Pix informada como Padrão." & vbNewLine & "Deseja informar a chave atual como padrão?" _
                              , vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                        cmbChavePadrao.SelectedIndex = 0
                        Application.DoEvents()
                    Else
                        ' The other keys of the entity lose the default flag only when the current
                        ' record is saved below, in the same transaction as that save.
                        bLimpaPadrao = True
                    End If
                End If
            End If


            ' Looks for the same key text within the entity, skipping the record being edited, and
            ' compares the text as it stands after the Leave formatting.
            If Not ValidaChaveInserida(txt_Chave.Text) Then
                MsgBox("A Chave informada já está cadastrada. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False) ' (ByVal bShowProgBar As Boolean)

            ' Verifica se o RecordSet está aberto. Está Fechado, abre conexão e filtra Codigo = 0. Está aberto, seta fechamento.

            With TbChaves

                Dim xSQL As String = ""

                ' When TbChaves is closed (first save, or after Novo(2)), it is opened on code 0,
                ' giving a writable recordset with the table's columns that AddNew can use.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    xSQL = "SELECT * FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE (CD_ENTIDADES_CHAVE_PIX = 0)"
                    .Open(xSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    xSQL = String.Empty

                Else

                    ' When TbChaves is still open but no key is loaded, it holds the previously
                    ' saved row and is reopened empty so that row is not overwritten.
                    If Not IsNumeric(txt_Codigo.Text) Then ' Cancelar

                        .Close()
                        xSQL = "SELECT * FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE (CD_ENTIDADES_CHAVE_PIX = 0)"
                        .Open(xSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        xSQL = String.Empty

                    End If

                End If

                ' Creator and creation time are written only on insert; the updater and update
                ' time below are written on every save.
                If Not IsNumeric(txt_Codigo.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = txt_CdEntidade.Text
                ' The combo index is 0-based and the stored type 1-based: phone 0→1, e-mail 1→2,
                ' CPF/CNPJ 2→3, random key 3→4, matching the labels in Carrega_Grid.
                .Fields("CD_TIPO_CHAVE").Value = cmbTipoChave.SelectedIndex + 1
                .Fields("DS_CHAVE").Value = txt_Chave.Text
                .Fields("X_CHAVE_PADRAO").Value = cmbChavePadrao.SelectedIndex
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' The UPDATE clears the flag on every key of the entity, then Update writes this
                ' row with its flag 1, both in one transaction. The order matters: running the
                ' UPDATE after the save would clear the new default as well.
                If bLimpaPadrao Then
                    ConexaoBd.CnBanco.BeginTrans()
                    bTransacao = True
                    ConexaoBd.CnBanco.Execute(" UPDATE TBL_ENTIDADES_CHAVE_PIX SET X_CHAVE_PADRAO = 0 WHERE CD_ENTIDADE = " & txt_CdEntidade.Text)
                End If
                .Update()
                If bTransacao Then
                    ConexaoBd.CnBanco.CommitTrans()
                    bTransacao = False
                End If
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The grid is reloaded before Novo(1) clears the fields, while txt_CdEntidade still
            ' names the entity.
            Carrega_Grid()

            Call Novo(1)  ' Limpando o Type Cast do Formulário e tb Necessário para Setar o Foco no CampoCodigo
            cmbTipoChave.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure a pending AddNew or edit is cancelled and an open transaction rolled
            ' back, so the cleared flags and the new row are not applied separately.
            If TbChaves.State = 1 AndAlso Not TbChaves.BOF AndAlso Not TbChaves.EOF Then TbChaves.CancelUpdate()
            If bTransacao Then ConexaoBd.CnBanco.RollbackTrans()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the current entity's keys in id order, translating the stored type 1–4 into its label.
    ''' Rows are added by hand in the column order id, type, key, default flag, notes, so the grid's
    ''' column layout must follow that order.
    ''' </summary>
    Private Sub Carrega_Grid()

        Dim xSQL_Filtro, xSQL, tp As String

        Try

            ' No entity code means nothing to show; the grid keeps whatever rows it had.
            If Not IsNumeric(txt_CdEntidade.Text) Then Exit Sub

            ' Monta Filtro de Dados
            xSQL_Filtro = "(CD_ENTIDADE = " & txt_CdEntidade.Text & ")"

            ' Monta Instrução SQL
            xSQL = "SELECT CD_ENTIDADES_CHAVE_PIX, CD_TIPO_CHAVE, DS_CHAVE, X_CHAVE_PADRAO, DS_OBS " & _
                    "FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE (" & xSQL_Filtro & ") ORDER BY CD_ENTIDADES_CHAVE_PIX"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            ' Limpa Dataset
            Ds_Pesquisa.Clear()
            ' Limpa Grid
            dgv_Detalhamento.Rows.Clear()

            ' Preenche Grid de Pesquisa
            Dt_Adapter = New OleDb.OleDbDataAdapter(xSQL, ConexaoBd.CnBanco.ConnectionString)

            ' Fill adds to the table in Ds_Pesquisa, so both the dataset and the unbound grid are
            ' emptied above before each reload to avoid repeated rows.
            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_ENTIDADES_CHAVE_PIX")

            For n = 0 To Ds_Pesquisa.Tables("TBL_ENTIDADES_CHAVE_PIX").Rows.Count - 1
                With Ds_Pesquisa.Tables("TBL_ENTIDADES_CHAVE_PIX")
                    ' Column 1 of the query is CD_TIPO_CHAVE, compared as text against the codes
                    ' Gravar stores.
                    If .Rows(n).ItemArray(1).ToString = "1" Then
                        tp = "Telefone"
                    ElseIf .Rows(n).ItemArray(1).ToString = "2" Then
                        tp = "E-mail"
                    ElseIf .Rows(n).ItemArray(1).ToString = "3" Then
                        tp = "CPF/CNPJ "
                    ElseIf .Rows(n).ItemArray(1).ToString = "4" Then
                        tp = "Chave Aleatória"
                    End If
                    dgv_Detalhamento.Rows.Add(.Rows(n).ItemArray(0),
                                              tp,
                                              .Rows(n).ItemArray(2),
                                              .Rows(n).ItemArray(3),
                                              .Rows(n).ItemArray(4))
                End With
            Next

            Call Loading_Fim(False)

            ' Desaloca Variáveis
            xSQL_Filtro = String.Empty
            xSQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A row is opened only when no stored key is loaded (txt_Codigo empty), and its id is handed
    ''' to Localizar through the shared Codigo_Pesquisado.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        If dgv_Detalhamento.RowCount > 0 Then
            If Not IsNumeric(txt_Codigo.Text) Then
                If IsNumeric(dgv_Detalhamento.CurrentRow.Cells("CD_ENTIDADES_CHAVE_PIX").Value) = True Then
                    Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ENTIDADES_CHAVE_PIX").Value
                    Localizar()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reopens TbChaves with a pessimistic lock on the chosen id, copies each non-null column into
    ''' its control, then switches to browse mode. Codigo_Pesquisado is reset to 0 right after use
    ''' so a stale id is not reused.
    ''' </summary>
    Private Sub Localizar()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbChaves
                Dim xSQL As String = ""
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                xSQL = "SELECT * FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE (CD_ENTIDADES_CHAVE_PIX = " & Codigo_Pesquisado & ")"
                .Open(xSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0

                xSQL = String.Empty

                If IsNumeric(.Fields("CD_ENTIDADES_CHAVE_PIX").Value) Then txt_Codigo.Text = .Fields("CD_ENTIDADES_CHAVE_PIX").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_CdEntidade.Text = .Fields("CD_ENTIDADE").Value
                ' The type is set before the key because changing cmbTipoChave fires its
                ' SelectedIndexChanged, which empties txt_Chave; reversing these two lines would
                ' lose the loaded key.
                If IsNumeric(.Fields("CD_TIPO_CHAVE").Value) Then cmbTipoChave.SelectedIndex = .Fields("CD_TIPO_CHAVE").Value - 1
                If Not IsDBNull(.Fields("DS_CHAVE").Value) Then txt_Chave.Text = .Fields("DS_CHAVE").Value
                ' The stored 0/1 flag becomes the combo index directly, mirroring how Gravar saves
                ' it.
                If IsNumeric(.Fields("X_CHAVE_PADRAO").Value) Then cmbChavePadrao.SelectedIndex = Convert.ToInt32(.Fields("X_CHAVE_PADRAO").Value)
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
            End With

            ' Copies the focused control's text into the shared txt_DescCampo.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(4)

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' State 1 is adStateOpen; both recordsets are closed before their references are dropped.
    ''' </summary>
    Private Sub frm_ChavesPix_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbChaves.State = 1 Then TbChaves.Close()
            TbChaves = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Every action is reached through these shortcut codes, pressed without Shift; the toolbar
    ''' buttons send the same keys, so the guards inside each action apply whether it is started by
    ''' mouse or keyboard.
    ''' </summary>
    Private Sub frm_ChavesPix_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Call Cancelar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_CHAVE_PIX", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_ChavesPix_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Each key press is passed to the shared Enter_Tab helper.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key name Busca_Descricao_Tecla gives for Cd_Novo, wrapped in braces as SendKeys
    ''' expects, so the click runs the same path as the shortcut in KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid to count the entity's keys; when there is at least one, closing is
    ''' cancelled unless one of them is stored as default. Users with alter permission are then
    ''' asked about a pending entry and kept on the form while any error mark remains.
    ''' </summary>
    Private Sub frm_ChavesPix_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            Carrega_Grid()

            If dgv_Detalhamento.Rows.Count > 0 Then
                Dim recordset As New ADODB.Recordset
                Dim xSQL As String

                With recordset
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                xSQL = "SELECT X_CHAVE_PADRAO " &
                        "FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADE = " & txt_CdEntidade.Text & " AND X_CHAVE_PADRAO = 1"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing, recordset, xSQL)
                xSQL = String.Empty

                ' The client-side cursor gives a real RecordCount, so 0 means no default key
                ' exists for the entity.
                If recordset.RecordCount = 0 Then
                    MsgBox("É obrigatório informar ao menos uma Chave Pix como Padrão. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    e.Cancel = True
                    Fechar_Recordset(recordset)
                    Exit Sub
                End If

                recordset.Close()
                recordset = Nothing
            End If

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    ' A disabled btn_Editar means new or edit mode; Cancel is the default button,
                    ' so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel ' Cancelar
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes ' Sim

                            Call Gravar(0)

                        Case MsgBoxResult.No ' Não

                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed after the user
                            ' declines to save.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then Dispose()

                    End Select
                End If

                ' After a Yes whose Gravar stopped on validation, the remaining error marks cancel
                ' the close so the user can correct them.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                If Not e.Cancel Then frm_Principal.ErrorProvider.Clear()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Enter in the notes field offers a quick save. After a successful Gravar the form is already
    ''' reset by Novo(1), which leaves btn_Novo disabled, so the Novo(0) call returns at its first
    ''' guard.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar nova Chave?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar(0)
                Novo(0)
                cmbTipoChave.Focus()
                Carrega_Grid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when no other key of the entity is already default; when a stored key is loaded
    ''' it excludes itself, so re-saving the current default passes.
    ''' </summary>
    Private Function ValidaChavePadrao()
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Chave Padrão."
        Application.DoEvents()

        Dim retorno As Boolean
        Dim recordset As New ADODB.Recordset
        Dim xSQL As String

        With recordset
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        If IsNumeric(txt_Codigo.Text) Then
            xSQL = "SELECT X_CHAVE_PADRAO FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADES_CHAVE_PIX <> " & txt_Codigo.Text & " AND CD_ENTIDADE = " & txt_CdEntidade.Text & " AND X_CHAVE_PADRAO = 1"
        Else
            xSQL = "SELECT X_CHAVE_PADRAO FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADE = " & txt_CdEntidade.Text & " AND X_CHAVE_PADRAO = 1"
        End If

        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing, recordset, xSQL)
        xSQL = String.Empty

        ' Any matching row means the default is taken, e.g. one other default key gives
        ' RecordCount 1 and False.
        If recordset.RecordCount > 0 Then
            retorno = False
        Else
            retorno = True
        End If

        recordset.Close()
        recordset = Nothing

        Return retorno

    End Function


    ''' <summary>
    ''' Returns True when the entity has no other key with exactly this text, excluding the loaded
    ''' record when editing; apostrophes are doubled so they stay inside the SQL string literal.
    ''' </summary>
    Private Function ValidaChaveInserida(chave As String)
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Chave "
        Application.DoEvents()

        Dim retorno As Boolean
        Dim recordset As New ADODB.Recordset
        Dim xSQL As String

        With recordset
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        If IsNumeric(txt_Codigo.Text) Then
            xSQL = "SELECT X_CHAVE_PADRAO FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADES_CHAVE_PIX <> " & txt_Codigo.Text & " AND CD_ENTIDADE = " & txt_CdEntidade.Text & " AND DS_CHAVE = '" & Replace(chave, "'", "''") & "'"
        Else
            xSQL = "SELECT X_CHAVE_PADRAO FROM DBO.TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADE = " & txt_CdEntidade.Text & " AND DS_CHAVE = '" & Replace(chave, "'", "''") & "'"
        End If

        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing, recordset, xSQL)
        xSQL = String.Empty

        If recordset.RecordCount > 0 Then
            retorno = False
        Else
            retorno = True
        End If

        recordset.Close()
        recordset = Nothing

        Return retorno

    End Function

    ''' <summary>
    ''' Any type change empties the key, including the one Localizar makes while loading a record.
    ''' Phone input is limited to 11 characters, enough for "11987654321"; the other types allow up
    ''' to 500.
    ''' </summary>
    Private Sub cmbTipoChave_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoChave.SelectedIndexChanged
        txt_Chave.Text = ""
        If cmbTipoChave.SelectedIndex = 0 Then
            txt_Chave.MaxLength = 11
        Else
            txt_Chave.MaxLength = 500
        End If
    End Sub

    ''' <summary>
    ''' Applies a display mask when focus leaves the key, only for text not already masked. Phone
    ''' "1187654321" (10 digits) becomes "(11)8765-4321" and "11987654321" (11 digits) becomes
    ''' "(11)98765-4321"; the masked result is still accepted by Gravar's 9–11 digit check.
    ''' </summary>
    Private Sub txt_Chave_Leave(sender As Object, e As EventArgs) Handles txt_Chave.Leave
        If cmbTipoChave.SelectedIndex = 0 Then
            If Len(txt_Chave.Text.Replace("(", "").Replace(")", "").Replace("-", "")) = 10 Then
                If Mid(txt_Chave.Text, 1, 1) <> "(" Then
                    txt_Chave.Text = "(" & Mid(txt_Chave.Text, 1, 2) & ")" & Mid(txt_Chave.Text, 3, 4) & "-" & Mid(txt_Chave.Text, 7, 4)
                End If
            ElseIf Len(txt_Chave.Text.Replace("(", "").Replace(")", "").Replace("-", "")) = 11 Then
                If Mid(txt_Chave.Text, 1, 1) <> "(" Then
                    txt_Chave.Text = "(" & Mid(txt_Chave.Text, 1, 2) & ")" & Mid(txt_Chave.Text, 3, 5) & "-" & Mid(txt_Chave.Text, 8, 4)
                End If
            End If
        ElseIf cmbTipoChave.SelectedIndex = 2 Then
            ' Fourteen digits once dots, dashes and slash are removed is treated as CNPJ:
            ' "12345678000195" becomes "12.345.678/0001-95". The third-character test skips text
            ' that already has the first dot.
            If Len(txt_Chave.Text.Replace(".", "").Replace("-", "").Replace("/", "")) = 14 Then
                If Len(txt_Chave.Text) <= 14 OrElse UtilitarioTexto.CnpjValido(txt_Chave.Text.Replace(".", "").Replace("-", "").Replace("/", "")) = False Then
                    If Mid(txt_Chave.Text, 3, 1) <> "." Then
                        txt_Chave.Text = Mid(txt_Chave.Text, 1, 2) & "." & Mid(txt_Chave.Text, 3, 3) & "." & Mid(txt_Chave.Text, 6, 3) & "/" & Mid(txt_Chave.Text, 9, 4) & "-" & Mid(txt_Chave.Text, 13, 2)
                    End If
                End If
            Else
                ' Eleven digits is treated as CPF: "12345678909" becomes "123.456.789-09".
                If Len(txt_Chave.Text.Replace(".", "").Replace("-", "")) = 11 Then
                    If Len(txt_Chave.Text) <= 11 OrElse CPF_Valido(txt_Chave.Text.Replace(".", "").Replace("-", "")) = False Then
                        txt_Chave.Text = Mid(txt_Chave.Text, 1, 3) & "." & Mid(txt_Chave.Text, 4, 3) & "." & Mid(txt_Chave.Text, 7, 3) & "-" & Mid(txt_Chave.Text, 10, 2)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every change of the entity code reloads the grid; Carrega_Grid ignores text that is not
    ''' numeric, such as the empty value Type_Cast leaves.
    ''' </summary>
    Private Sub txt_CdEntidade_TextChanged(sender As Object, e As EventArgs) Handles txt_CdEntidade.TextChanged
        Carrega_Grid()
    End Sub

End Class
