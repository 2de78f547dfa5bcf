''' <summary>
''' Maintains user groups in TBL_USUARIOS_GRUPO from a single-record screen: it loads a group by
''' code, creates, edits, deletes and prints one, and clones a group together with all of its access
''' rows. The New, Edit, Delete, Search, Print, Save, Cancel, Info and Exit buttons only send their
''' configured function key, so keyboard and mouse both reach the actions through the KeyDown
''' dispatcher. The permission recordset read on Load is checked by Controla_Botoes to enable
''' buttons and fields for three modes: new (1), edit (3) and view (4). Gravar and Localizar share
''' TbGrupo_Usuario: Localizar opens it on the loaded row, and Gravar writes into that row or adds a
''' new one, then reloads it through Localizar. The shared Codigo_Pesquisado carries the code to
''' load and is cleared once Localizar has opened it.
''' </summary>
Public Class frm_Usuarios_Grupo

#Region "Variáveis"

    'Variáveis dos Dados
    Dim TbGrupo_Usuario As New ADODB.Recordset
    ''' <summary>
    ''' Holds the current user's rights for this form. Load passes it to Get_Permissao_Usuario
    ''' before anything else reads it, and Controla_Botoes, Relatorio, FormClosing and the Search
    ''' key read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshot taken by Controla_Botoes(4) each time a record is shown. A single-element
    ''' array means no snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' The previous snapshot, compared with Vetor_Dados_Atual to record changes. Controla_Botoes(1)
    ''' resets it to one element, so the first record shown after a reset only sets the baseline.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#End Region

#Region "Minhas Funções"
    '****************************************************************************************************
    ' Função: Get_Permissao_User      Data: 06/07/2010        Texto que carrega as Permissões do Usuário.
    '****************************************************************************************************
    Private Function Get_Permissao_User_OLD() As Byte
        ' Opens the permission view filtered by this form's name and the logged user's code. If
        ' none of the insert, delete or alter flags is set, it appends " - SOMENTE LEITURA" to the
        ' window title.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' The recordset is bound to the shared connection with a server-side cursor before
            ' Abrir_RecordSet opens it with the query built below.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                Dim User_Permissao As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, User_Permissao)
                User_Permissao = String.Empty

                'Verifica Permissão do Usuário  
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    '****************************************************************************************************
    ' Função: Carrega_Imagens      Data: 21/08/2013          Texto que carrega as imagens nos botões
    '****************************************************************************************************
    Private Sub Carrega_Imagens()
        Try
            ' Every icon comes from a fixed position in the main form's shared image list, so
            ' reordering that list changes these buttons. An index out of range goes to
            ' Trata_Erros, and the buttons after the failing line keep no image.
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

            btn_Acessos.Image = frm_Principal.img_Menus.Images(29)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Controla_Botoes      Data: 05/09/2009          Texto que habilita botões e campos de acordo co Status do Cursor
    ' Parâmetro: Comando - Instrução Executada
    '****************************************************************************************************
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Comando selects the mode: 1 prepares a blank record, 3 unlocks the loaded record for
        ' editing and 4 shows a loaded record read-only. Any other value changes nothing except
        ' the status text.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'Verifica permissões de Somente Leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Inside each case the buttons follow the individual rights. For example, a user
                ' with only X_ALTERAR gets Edit in view mode but no New button.
                Select Case Comando
                    ' In new mode Delete is enabled together with Save, because Excluir on an
                    ' unsaved record asks to discard the entry instead of deleting.
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            'Processo de Exclusão
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resets both snapshots to one element so the next Controla_Botoes(4) only
                        ' records a baseline and logs no changes against the record shown before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        'Recordset
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'Limpa Edits 
                        txt_Codigo.Text = Busca_MaxItem("CD_GRUPO", "TBL_USUARIOS_GRUPO", "")
                        ' Any validation marks left from the previous record are cleared.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR this case changes nothing, so the screen stays in view
                        ' mode.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            'Processo de Exclusão
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4
                        ' View mode disables the fields, and Save, Delete and Cancel are off.
                        ' Enabled Edit is what the other methods read as "not editing".
                        Habilita_Campo(2, Me)

                        'Bloqueia Menu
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

                        ' Change logging. After Novo, Anterior has one element. The first
                        ' Localizar only stores Atual as the baseline. After an edit and Gravar,
                        ' Localizar runs again, Anterior now holds the earlier snapshot, and both
                        ' are passed to Grava_Vetor_Dados_Tela for the code in lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_USUARIOS_GRUPO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Relatorio      Data: 16/03/2010                         Texto que dispara impressão do Relatório
    '****************************************************************************************************
    Private Sub Relatorio()
        Try
            ' A record that was never saved gets one save attempt first. If lbl_Cod is still not
            ' numeric afterwards (the save was skipped or rejected by validation), nothing is
            ' printed.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then  'Editing
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Variáveis do Selection Formula
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_USUARIOS_GRUPO.CD_GRUPO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Regiao.lay", "RELAÇÃO DE REGIÕES CADASTRADAS.", "Relatório de Regiões Cadastradas", Nothing, "", 0)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Alterar Data: 03/07/2009 Texto que editar registro atual para mudanças nos campos não linkados ao banco
    '****************************************************************************************************
    Private Sub Alterar()
        Try
            ' Edit works only from view mode with the right to alter, because only
            ' Controla_Botoes(4) with X_ALTERAR enables this button.
            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)
            If txt_Grupo.Enabled Then txt_Grupo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Cancelar   Data: 03/07/2009       Texto que cancela tudo no registro, inclusive voltando ao recordset original
    '****************************************************************************************************
    Private Sub Cancelar()
        Try
            'Recordset Original
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Excluir      Data: 03/07/2009       Texto que exclui permanentemente o registro do banco
    '****************************************************************************************************
    Private Sub Excluir()
        Try
            ' The button is enabled only in new or edit mode with the matching right, so this
            ' guard also blocks the key when deleting is not allowed.
            If Not btn_Excluir.Enabled Then Exit Sub

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt
                ' keeps the record.
                If MsgBox("Confirma Exclusão da Região : " & txt_Grupo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                Deleta_Dados("TBL_USUARIOS_GRUPO", "(CD_GRUPO = " & lbl_Cod.Text & ")")
                Loading_Fim(False)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbGrupo_Usuario so the row that was removed or discarded is not left
            ' open, then shows a blank new record.
            Novo(2)
            If txt_Grupo.Enabled Then txt_Grupo.Focus()

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Gravar         Data: 03/07/2009          Texto que grava valores dos controles no banco de dados
    ' Parâmetro: Comando - Instrução Executada
    '****************************************************************************************************
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Save is enabled only in new or edit mode with the right for it, so the key does
            ' nothing in view mode or for read-only users.
            If Not btn_Salvar.Enabled Then Exit Sub

            'Verificar Próxima Rotina
            SendKeys.Send("{TAB}")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Critica Campos Obrigatórios
            If Trim(txt_Grupo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nome da Região é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Errors left by any field's Validating handler count as well as the name check above.
            ' Any pending error stops the save and moves focus to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            'Grava dados gerais
            Dim Ds_Script As String = ""

            With TbGrupo_Usuario
                ' When no record is loaded, a query that matches no row (CD_GRUPO = 0) opens an
                ' empty recordset with a dynamic cursor and pessimistic locking, so it can serve
                ' only for AddNew.
                If .State = 0 Then
                    Ds_Script = "SELECT * FROM DBO.TBL_USUARIOS_GRUPO WHERE (CD_GRUPO = 0)"
                    .Open(Ds_Script, , 2, 2)
                    Ds_Script = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new group, so a row is added and the creator code
                ' is set only here. Otherwise the fields are written into the row Localizar left
                ' open.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario 'Variável de Controle
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario 'Variável de Controle
                .Fields("DS_GRUPO").Value = txt_Grupo.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then
                ' Once a new row is saved, its generated key is read back so the reload below can
                ' find it.
                lbl_Cod.Text = Busca_Identity("TBL_USUARIOS_GRUPO")
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading refreshes the dates and login labels, returns to view mode and lets
            ' Controla_Botoes(4) log the differences.
            Localizar()

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            ' An unfinished AddNew or field change is undone only when the recordset is open and
            ' positioned on a row. Otherwise the error is just reported.
            If TbGrupo_Usuario.State = 1 AndAlso Not TbGrupo_Usuario.BOF AndAlso Not TbGrupo_Usuario.EOF Then TbGrupo_Usuario.CancelUpdate()

            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Localizar        Data: 03/07/2009    Texto que localiza os dados no Banco e disponibiliza em tela
    '****************************************************************************************************
    Private Sub Localizar()
        Try
            ' Nothing to load when no code is pending. Callers set Codigo_Pesquisado first, and it
            ' is cleared right after the query opens so a second call does not reload the same
            ' record.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            'Localiza dados
            With TbGrupo_Usuario
                Dim Ds_Script As String = ""

                ' The recordset is reopened for every search, so a row left open from a previous
                ' load or save is released first.
                If .State = 1 Then .Close()

                Ds_Script = "SELECT * FROM DBO.SEL_USUARIOS_GRUPO WHERE (CD_GRUPO = " & Codigo_Pesquisado & ")"
                .Open(Ds_Script, , 2, 2)
                Codigo_Pesquisado = Nothing

                Ds_Script = String.Empty

                ' When the code does not exist, the method stops early. txt_Codigo gets
                ' Busca_MaxItem's value, the buttons are not reconfigured and no snapshot is
                ' taken.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    txt_Codigo.Text = Busca_MaxItem("CD_GRUPO", "SEL_USUARIOS_GRUPO", "")
                    Exit Sub
                End If

                'Campos Controles
                If IsNumeric(.Fields("CD_GRUPO").Value) Then lbl_Cod.Text = .Fields("CD_GRUPO").Value
                If IsNumeric(.Fields("CD_GRUPO").Value) Then txt_Codigo.Text = .Fields("CD_GRUPO").Value
                If Not IsDBNull(.Fields("DS_GRUPO").Value) Then txt_Grupo.Text = .Fields("DS_GRUPO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'Exibe mensagem
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            'Seta variável para validação
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Configura menus
            Controla_Botoes(4)
            Loading_Fim(False)

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '****************************************************************************************************
    ' Função: Novo         Data: 03/07/2009     Texto que limpa Edits para inserir novo registro
    ' Parâmetro: Comando - Instrução Executada
    '****************************************************************************************************
    Private Sub Novo(ByVal Comando As Byte)
        Try
            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is the user's New action: it needs the New button enabled and offers to
            ' save a record that is being edited. Comando 2 comes from Excluir and closes the
            ' recordset instead.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            'Fecha Recordset
            If Comando = 2 Then
                If TbGrupo_Usuario.State = 1 Then TbGrupo_Usuario.Close()
            End If

            ' The screen is cleared and set to new mode. Controla_Botoes(1) also resets the change
            ' snapshots.
            Type_Cast(Me)
            Controla_Botoes(1)

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Clones the loaded group. It first inserts a copy of the header row, with the current user as
    ''' both creator and last editor, and reads its new identity into Codigo_Pesquisado. Then it
    ''' copies each access table's rows, replacing CD_GRUPO with that new code. The header must come
    ''' first, because every child insert needs the new key. At the end Localizar opens the copy.
    ''' For example, cloning group 5 into new group 12 copies every row with CD_GRUPO = 5 in each
    ''' child table as a row with CD_GRUPO = 12.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Mensagem de Advertência 
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()

            ' DS_GRUPO and both dates are copied from the source row unchanged, so the copy
            ' carries the source's name and timestamps.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO " &
                                                            "( CD_USUARIO           ,  CD_USUARIOAT         , DS_GRUPO, DT_CADASTRO, DT_ATUALIZACAO, X_PESQUISA_TITULOS_CP, X_PESQUISA_TITULOS_CR, VL_MAXIMO_BAIXA_TITULOS_CP, VL_MAXIMO_BAIXA_TITULOS_CR, PR_MAXIMO_DESCONTO_FINANCEIRO, VL_MAXIMO_DESCONTO_FINANCEIRO)" &
                                              "SELECT                              " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_GRUPO, DT_CADASTRO, DT_ATUALIZACAO, X_PESQUISA_TITULOS_CP, X_PESQUISA_TITULOS_CR, VL_MAXIMO_BAIXA_TITULOS_CP, VL_MAXIMO_BAIXA_TITULOS_CR, PR_MAXIMO_DESCONTO_FINANCEIRO, VL_MAXIMO_DESCONTO_FINANCEIRO " &
                                              "FROM DBO.TBL_USUARIOS_GRUPO  WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            ' Codigo_Pesquisado holds the new group code for all the inserts below. lbl_Cod still
            ' holds the source code, which the WHERE clauses use.
            Codigo_Pesquisado = Busca_Identity("TBL_USUARIOS_GRUPO")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Permissão Conta-Corrente."
            Application.DoEvents()
            'Copia permissões de Conta-Corrente
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " &
                                                                           "(CD_GRUPO,                  CD_CONTA_CORRENTE, DS_CONTA_CORRENTE) " &
                                                             "SELECT                                                    " & Codigo_Pesquisado & " , CD_CONTA_CORRENTE, DS_CONTA_CORRENTE  FROM dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE  WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Permissão Empresas"
            Application.DoEvents()
            'Copia permissões de Empresas
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS " &
                                                                         " (CD_GRUPO,              CD_EMPRESA, DS_EMPRESA, X_ACESSO)" &
                                                          "SELECT                                            " & Codigo_Pesquisado & ", CD_EMPRESA, DS_EMPRESA, X_ACESSO FROM dbo.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS  WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Permissão Filiais."
            Application.DoEvents()
            'Copia permissões de Filiais
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS " &
                                                                        "(CD_GRUPO, CD_FILIAL, DS_FILIAL, X_ACESSO)" &
                                                     "SELECT                                          " & Codigo_Pesquisado & ",  CD_FILIAL, DS_FILIAL, X_ACESSO FROM TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Permissão Natureza de Estoque."
            Application.DoEvents()
            'Copia permissões de Natureza de Estoque
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE " &
                                                                         "(CD_GRUPO,                CD_CME, DS_CME)" &
                                                          "SELECT                                                     " & Codigo_Pesquisado & ", CD_CME, DS_CME FROM dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE  WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Permissões de Tela."
            Application.DoEvents()
            'Copia permissões de Telas
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_PERMISSOES " &
                                                                                                                            " (CD_GRUPO,              CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR, CD_EMPRESA, CD_FILIAL)" &
                                                                           "SELECT                                      " & Codigo_Pesquisado & ", CD_FORMULARIO, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR, CD_EMPRESA, CD_FILIAL FROM dbo.TBL_USUARIOS_GRUPO_PERMISSOES WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Permissões de Tela Filiais."
            Application.DoEvents()
            'Copia permissões de Telas
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                                                          "(CD_GRUPO,                CD_FORMULARIO, CD_EMPRESA, CD_FILIAL, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR) " &
                                                         "SELECT                                              " & Codigo_Pesquisado & ",  CD_FORMULARIO, CD_EMPRESA, CD_FILIAL, X_ACESSO, X_VISUALIZAR, X_EXCLUIR, X_ALTERAR, X_INCLUIR, X_OCULTA_PESQUISA, X_METODO, CD_CAMPO, X_HABILITA_CAMPOS, NR_DIAS_ALTERAR_DADOS, DS_CAMPO_ORDENAR FROM dbo.TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS WHERE (CD_GRUPO = " & lbl_Cod.Text & ")")

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Codigo_Pesquisado still holds the new code, so the copy, not the source, ends up on
            ' screen.
            Call Localizar()

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Both recordsets are closed only if open (State 1) and then released before Libera_Form.
    ''' </summary>
    Private Sub frm_Usuarios_Grupo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Objetos
            If TbGrupo_Usuario.State = 1 Then TbGrupo_Usuario.Close()
            TbGrupo_Usuario = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Grupo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt appears only for users who may alter and only while the record is in new
            ' or edit mode (Edit disabled). Read-only users close without questions.
            If TbPermissoes.Fields("X_Alterar").Value = True Then    'Updating
                If Not btn_Editar.Enabled Then
                    ' DefaultButton3 makes Cancel the default, so Enter keeps the form open.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, answering No disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' After any answer, errors still marked keep the form open. For example, answering
                ' Yes with an empty name leaves the Gravar error marked, so closing is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' The Cd_* key codes are shared settings, and each branch ignores the key when Shift
            ' is held. The toolbar buttons send these same keys, so this is the single path for
            ' every action.
            If e.KeyCode = Cd_Novo And e.Shift = False Then       'Adição de Novo Registro
                e.Handled = False
                Call Novo(0)
                If txt_Grupo.Enabled Then txt_Grupo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then     'Gravar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then  'Pesquisar
                e.Handled = False

                ' Leaving a record that is being edited and already exists in the table offers a
                ' save first. No is the default and clears the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then  'Editing
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_USUARIOS_GRUPO", "CD_GRUPO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors still marked on screen stop the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome tells the shared search form which list to show.
                frm_Nome = Me.Name & "_Grupo"

                'Atue Como Pesquisa**
                Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios_Grupo", False, False)
                ' Loads whatever code the search left in Codigo_Pesquisado. Localizar does nothing
                ' when it is Nothing.
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then   'Imprimir
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then   'Editar Registro
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then    'Deletar Registro
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then     'Cancelar  
                e.Handled = False
                ' Focus moves to the name field before Cancelar, so the field being left is
                ' validated before the screen is reloaded or cleared.
                If txt_Grupo.Enabled Then txt_Grupo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then    'Informação de Tabela
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_USUARIOS_GRUPO", "SEL_USUARIOS_GRUPO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Lets Enter move between fields through Enter_Tab.
            Enter_Tab(Me, e)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions are read first because Controla_Botoes, reached through
    ''' Novo(0), reads TbPermissoes. The group recordset is bound to the connection before Novo or
    ''' Gravar can open it.
    ''' </summary>
    Private Sub frm_Usuarios_Grupo_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            'Verifica permissões de Acesso
            Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            'Imagens Menu
            Carrega_Imagens()

            'Salva Configurações Telas
            Carrega_Configuracoes_Formulario(Me)

            'Configura os Edits para iniciar sem Foco
            Cria_TxtFoco(Me)

            'Objetos
            With TbGrupo_Usuario
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            ' Starts the form in new-record mode through the same checks as the New key.
            Call Novo(0)
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

#Region "Controles"

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ' ComFocus gets the field, a hint text and 0; SemFocus below gets the field and 1.
        Call ComFocus(Me, txt_Grupo, "Nome do Grupo.", 0)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            ' An unchanged value is not validated again. A blank name is marked as an error, and
            ' any other text clears the mark with an empty message.
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Grupo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "O Nome da Região é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The button only sends the key configured in Cd_Novo, so the click runs the same
            ' KeyDown branch as the keyboard shortcut. The other toolbar buttons below do the same
            ' with their own key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_TextChanged(sender As Object, e As EventArgs) Handles txt_Grupo.TextChanged
    End Sub

    Private Sub frm_Usuarios_Grupo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another screen opened this form with frm_Nome set to CHAMOU_CADASTRO and a
            ' positive pending code, that group is loaded as soon as the form is first shown.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved group, with frm_Nome set to this form's name.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Acessos_Click(sender As Object, e As EventArgs) Handles btn_Acessos.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' The shared X_Permissoes_Usuario_por_Filial setting decides whether access rights are
            ' edited per branch or with the general access form.
            If Not X_Permissoes_Usuario_por_Filial Then
                Centra_Pesquisa(frm_Usuarios_Grupo_Acessos, "", False, False)
            Else
                Centra_Pesquisa(frm_Usuarios_Grupo_Acessos_Filiais, "", False, False)
            End If
        End If
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key code goes through Numeros, and the character it returns replaces the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Nothing happens when the code is unchanged or the form is not the active one.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub

            'Valida campo
            If IsNumeric(txt_Codigo.Text) Then
                Dim tb_Dados As New ADODB.Recordset

                'Exibe mensagem
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Ds_Script As String

                With tb_Dados
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    Ds_Script = "SELECT CD_GRUPO FROM DBO.TBL_USUARIOS_GRUPO WHERE (CD_GRUPO = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Dados, Ds_Script)
                    Ds_Script = String.Empty

                    'Repassa para a Classe
                    If .RecordCount > 0 Then
                        ' The code read from the table is handed to Localizar through
                        ' Codigo_Pesquisado, and the temporary recordset is then closed.
                        Codigo_Pesquisado = .Fields("CD_GRUPO").Value
                        Localizar()
                    End If
                    .Close()
                    tb_Dados = Nothing
                End With
            End If

            'Exibe mensagem
            frm_Principal.st_Status.Text = "Pronto."
        Catch exc As Exception
            Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

#End Region
End Class
