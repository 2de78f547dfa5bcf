' Edits the product rows linked to one entity in TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL. The
' entity comes from the client form, the grid lists every row of that entity, and the editor adds,
' changes or deletes one row at a time. On load the user's permission row is read into
' TbPermissoes, and Controla_Botoes combines those flags with a mode number (1 new, 3 edit, 4
' viewing) to enable fields and buttons. Saving goes through Gravar, which writes through
' TbEntidades_Dependentes and then calls Localizar to reload the row, refresh the grid and
' snapshot the values for the change log. Toolbar buttons only send their shortcut key, so every
' action runs through the form's KeyDown handler, and shared globals such as Codigo_Pesquisado,
' frm_Nome and txt_DescCampo carry values between this form and the search forms.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Security.Cryptography
Imports System.Security
Imports System.Reflection
Imports System.ComponentModel

''' <summary>
''' TbEntidades_Dependentes is the recordset for the row on screen. Localizar opens it from the SEL_
''' view filtered by CD_ID. Gravar opens it on the table only when it is closed. Novo(2) and
''' FormClosed close it. Whether it is open decides where Gravar writes, so the open/closed state is
''' part of the form's state.
''' </summary>
Public Class frm_Entidades_Produtos_Policia_Federal

    '*****************************************************************************************
    '*** INÍCIO DO CÓDIGO - FUNÇÕES ESPECÍFICAS DESTE FORMULÁRIO *****************************
    '*****************************************************************************************

    Dim TbEntidades_Dependentes As New ADODB.Recordset
    ''' <summary>
    ''' TbEntidades gets a connection and a client cursor in Load and is closed in FormClosed. No
    ''' other member of this class opens or reads it.
    ''' </summary>
    Dim TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user. Controla_Botoes, Relatorio and FormClosing read
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR from its current record, so it must be open and
    ''' positioned before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Zero-based grid row that Carrega_Grid_Itens reselects after rebinding. A double-click on the
    ''' grid sets it, and a delete lowers it by one so it points at a row that still exists.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for unit values, set only by Carrega_Configuracoes_Filial from the branch
    ''' settings. It falls back to 2 when the stored value is not numeric.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Screen snapshot taken in mode 4 of Controla_Botoes. The declared upper bound 0 gives a
    ''' one-element array.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous mode-4 call. A length of 1, as declared here and as reset in mode
    ''' 1, means there is no earlier snapshot and no change log is written.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    '*****************************************************************************************
    '*** FIM DO CÓDIGO - FUNÇÕES ESPECÍFICAS DESTE FORMULÁRIO ********************************
    '*****************************************************************************************

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            '*************************************************************************************************************************************
            '*** INÍCIO - PESQUISA COM PARAMETRO *************************************************************************************************
            '*************************************************************************************************************************************

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql As String

                ' Selects the permission row matching this form's Name and the logged-in user. The
                ' three flags tested below are the same ones Controla_Botoes uses to lock the
                ' screen.
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' When the user may neither include, delete nor alter, the title bar shows a
                ' read-only suffix. The test reads the recordset's current record.
                If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns every menu icon from the main form's shared image list by fixed index. The list must
    ''' hold an image at each index used here, or the error goes to Trata_Erros and the icons after
    ''' it stay unset.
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

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode from the permission flags. A user with none of the three
    ''' flags gets a locked screen with Novo, Salvar, Editar and Excluir off, whatever mode is
    ''' asked. Only mode 1 resets the snapshots, and only mode 4 takes one and writes the change
    ''' log.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the work below. It also lets other
            ' queued window messages run at this point.
            Application.DoEvents()

            '*** Comandos
            '*** 1 = Novo
            '*** 3 = Editar
            '*** 4 = Localizar/Cancelar

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then

                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 :

                        '*************************************************************************************************************************************
                        '*** INÍCIO - HABILITA CAMPOS DE TELA ************************************************************************************
                        '*************************************************************************************************************************************

                        If TbPermissoes!X_INCLUIR = True Then
                            ' With inclusion rights the editor opens with Salvar and Excluir
                            ' enabled. For a row not yet saved, Excluir then leads to the
                            ' cancel-new-record prompt instead of a delete.
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        '*************************************************************************************************************************************
                        '*** FIM - HABILITA CAMPOS DE TELA ***************************************************************************************
                        '*************************************************************************************************************************************

                        ReDim Vetor_Dados_Atual(0)
                        ' Both snapshots go back to one element. After this new row is first saved
                        ' and reloaded, mode 4 therefore finds no earlier snapshot and logs
                        ' nothing for the insert.
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        If Me.txt_Produto.Enabled = True Then
                            Me.txt_Produto.Focus()
                        End If

                        Call Formata_Campos()
                        ' Clears error icons left by the previous row, so Gravar's
                        ' Verifica_ErrorProvider check starts from a clean state.
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode needs X_ALTERAR. Without it none of the statements in this case
                    ' run, and fields and buttons keep the state they had.
                    Case 3 :

                        '*************************************************************************************************************************************
                        '*** INÍCIO - HABILITA CAMPOS DE TELA ************************************************************************************
                        '*************************************************************************************************************************************

                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            ' Excluir in edit mode follows X_EXCLUIR on its own, so a user may be
                            ' able to change a row without being able to delete it.
                            If TbPermissoes!X_EXCLUIR = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True
                        End If

                    ' Viewing mode, reached after every Localizar. Salvar, Excluir and Cancelar
                    ' are switched off, and Editar follows X_ALTERAR. Relatorio, Novo and
                    ' FormClosing read a disabled Editar, together with alter rights, as unsaved
                    ' edits in progress.
                    Case 4 :

                        '*************************************************************************************************************************************
                        '*** INÍCIO - HABILITA CAMPOS DE TELA ************************************************************************************
                        '*************************************************************************************************************************************

                        Call Habilita_Campo(2, Me)
                        ' Novo follows X_INCLUIR, so a user without inclusion rights can only view
                        ' and edit rows that already exist.
                        If TbPermissoes!X_INCLUIR = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False


                        '*************************************************************************************************************************************
                        '*** FIM - HABILITA CAMPOS DE TELA ***************************************************************************************
                        '*************************************************************************************************************************************

                        frm_Principal.ErrorProvider.Clear()

                        '*** Carrega Produto Vetor
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        '*** Gravar Log de alterações de dados caso esteja no modo de edição
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Trace: Novo sets Anterior back to length 1. The first save and
                            ' reload finds length 1, skips the log and keeps the new snapshot. A
                            ' later edit, save and reload compares against that snapshot and logs
                            ' the differences under lbl_ID, provided Carrega_Vetor_Dados_Tela
                            ' returned more than one value.
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Anterior now refers to the same array as Atual. It is the baseline for
                        ' the next mode-4 call, including one made when a double-click loads a
                        ' different row.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the report for the entity, saving first when needed. A row that was never saved is
    ''' saved first. If it still has no numeric ID afterwards, because validation failed or the save
    ''' was refused, no report is produced.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_ID.Text) Then
                '*** Grava Registro
                Call Gravar(0)

                If Not IsNumeric(Me.lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                '*** Grava dados pendentes
                If TbPermissoes!X_ALTERAR = True Then
                    ' With alter rights, a disabled Editar means mode 1 or 3 is active, so there
                    ' may be typed changes that are not yet saved. Answering No prints without
                    ' them.
                    If Me.btn_Editar.Enabled = False Then
                        '*** Se posso editar, existem dados em edição ainda não salvos, pergunta se deseja salvar
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' The report formula set below filters only by CD_ENTIDADE, so every product row of
            ' the entity is printed, not just the one on screen. CLng raises an error when
            ' ed_Entidade is not numeric, and that error ends in Trata_Erros.
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            '*** Ocaliza form relativo a Configurações de Relatório no Menu Relatórios/Configurações
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '*** Configura Formula do Relatório
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL.CD_ENTIDADE} = " & CLng(Me.ed_Entidade.Text)

            '*** Chama Relatório
            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only while Editar is enabled, which mode 4 allows when the user has
    ''' X_ALTERAR. Otherwise it returns without changing the status text.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = True Then
                Call Controla_Botoes(3)

                If Me.txt_Produto.Enabled = True Then
                    Me.txt_Produto.Focus()
                End If
            Else
                Exit Sub
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved row is read again from the database, which discards any typed changes. A row that
    ''' was never saved has its fields reset and goes back into new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado and then sets it back to 0, so the code must
                ' be assigned right before each call.
                Codigo_Pesquisado = Me.lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved row on screen, or abandons a row that was never saved, then puts the form
    ''' in new-record mode. It acts only while Excluir is enabled, which Controla_Botoes allows only
    ''' in modes 1 and 3.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = True Then
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(Me.lbl_ID.Text) Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter at the prompt
                    ' does not delete.
                    If MsgBox("Confirma Exclusão do Dependente : " & Me.txt_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                    Call Loading_Inicia(False)

                    ' The row is matched by entity and item number, not by CD_ID. Item numbers
                    ' must therefore be unique within one entity, or more than one row is deleted.
                    Call Deleta_Dados("TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL", "(CD_ENTIDADE = " & CLng(Me.ed_Entidade.Text) & ") AND (CD_ITEM = " & CLng(Me.ed_Item.Text) & ")")

                    '*** Decrementa Linha Atual
                    Linha_Atual = Linha_Atual - 1

                    ' Linha_Atual was lowered above so the grid reload selects the row before the
                    ' deleted one. Example: four rows and the last (index 3) is deleted, so three
                    ' rows remain and index 2 is selected. Deleting row 0 gives -1, which
                    ' Carrega_Grid_Itens skips. Atualiza_Item then closes the gap in the item
                    ' numbers.
                    Call Atualiza_Item()
                Else
                    '*** Verifica se deseja Cancelar o Registro
                    If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                End If


                ' Runs on both the delete path and the cancel path. Novo(2) then closes the
                ' recordset, so the next Gravar opens a fresh table recordset for AddNew.
                Call Carrega_Totais_Itens()
                Call Novo(2)


                If Me.txt_Produto.Enabled = True Then
                    Me.txt_Produto.Focus()
                End If

            Else
                Exit Sub
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the row on screen, writes it through TbEntidades_Dependentes and reloads it.
    ''' Nothing happens unless Salvar is enabled, that is, in mode 1 or 3.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Str_Sql As String

            If Me.btn_Salvar.Enabled = True Then
                ' The Tab key moves focus off the current field so that its Validating handler
                ' runs and sets or clears its error icon. For txt_Produto that handler is the
                ' material lookup. The DoEvents below lets the queued key be processed before the
                ' check.
                Call SendKeys.Send("{TAB}")
                Call Formata_Campos()

                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()

                '*************************************************************************************************************************************
                '*** VERIFICA SE EXISTEM CAMPOS FALTANTES E DÁ FOCUS NO PRIMEIRO ENCONTRADO **********************************************************
                '*************************************************************************************************************************************

                If IsNumeric(Me.txt_Produto.Text) = False Then
                    ' An empty or non-numeric product code gets an error icon here. The check
                    ' below sees it together with any icon left by validation.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Código da Carteira é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                '*** Vericação final antes de iniciar processo de gravação
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' Moves focus to the first field with an error so the user can correct it. The
                    ' save stops here and nothing is written.
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                '*************************************************************************************************************************************
                '*** VALIDAÇÃO OCORRIDA COM SUCESSO ENTÃO INICIA PROCESSO DE GRAVAÇÃO ****************************************************************
                '*************************************************************************************************************************************

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                '*************************************************************************************************************************************
                '*** INÍCIO - GRAVA INFORMAÇÕES NO RECORDSET ****************************************************************************************
                '*************************************************************************************************************************************

                Call Loading_Inicia(False)

                With TbEntidades_Dependentes

                    '*** Verifica se recordset está fechado
                    If .State = 0 Then
                        ' A closed recordset means no row is loaded: a new form, or after Novo(2).
                        ' Filtering on CD_ID = 0 opens an updatable recordset on the table that
                        ' carries the table's columns, ready for AddNew.
                        Str_Sql = "SELECT * FROM DBO.TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL WHERE (CD_ID = 0)"
                        .Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Str_Sql = String.Empty
                    End If

                    '*************************************************************************************************************************************
                    '*** GRAVAÇÃO INICIAL INFORMAÇÕES ****************************************************************************************************
                    '*************************************************************************************************************************************

                    If IsNumeric(Me.lbl_ID.Text) = False Then
                        '*** Adicone Novo
                        .AddNew()
                        ' A new row records its creator once, while CD_USUARIOAT below is written
                        ' on every save. The item number for a new row comes from Busca_MaxItem
                        ' within this entity and is shown in ed_Item before the fields are copied.
                        .Fields("CD_USUARIO").Value = Codigo_Usuario

                        '*** Atualiza Código do Item
                        Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL", "CD_ENTIDADE = " & CLng(Me.ed_Entidade.Text))
                    End If

                    '*************************************************************************************************************************************
                    '*** GRAVAÇÃO DAS INFORMAÇÕES PARA A TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL **********************************************************
                    '*************************************************************************************************************************************

                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' For an existing row these values go into the record Localizar opened from
                    ' the SEL_ view. For a new row they go into the record just added. Update
                    ' commits either one.
                    .Fields("CD_ENTIDADE").Value = Me.ed_Entidade.Text
                    .Fields("CD_ITEM").Value = Me.ed_Item.Text
                    .Fields("CD_MATERIAL").Value = Me.txt_Produto.Text
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    '*************************************************************************************************************************************
                    '*************************************************************************************************************************************

                    .Update()

                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                '*** Seta Foco após Ajustes
                If IsNumeric(Me.lbl_ID.Text) = False Then
                    ' The new key is fetched only after Update has run. Localizar then closes the
                    ' write recordset and reads the row back from the view, which also fills the
                    ' user, date and description labels and takes the mode-4 snapshot.
                    Me.lbl_ID.Text = Busca_Identity("TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL")
                    Codigo_Pesquisado = Me.lbl_ID.Text
                    Call Localizar()
                Else
                    Codigo_Pesquisado = Me.lbl_ID.Text
                    Call Localizar()
                End If

                Call Carrega_Totais_Itens()

                ' When X_Novo_Registro_Item is on, the Novo shortcut is sent so a blank row starts
                ' right after each save. With alter rights, Novo(0) then finds Editar enabled and
                ' asks nothing.
                If X_Novo_Registro_Item = True Then
                    Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
                End If

                st_Status.Text = "Pronto."

            End If

        Catch Ex As Exception

            ' A pending edit is cancelled only on an open recordset positioned on a record. This
            ' keeps the failed values from being carried into the next save.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()

            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose CD_ID is in Codigo_Pesquisado into the editor, then the header, the grid
    ''' and mode 4. A value of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub


            '*************************************************************************************************************************************
            '*** INÍCIO - INICIALIZAÇÃO BUSCA DADOS **********************************************************************************************
            '*************************************************************************************************************************************

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            '*************************************************************************************************************************************
            '*** INÍCIO - CARREGAMENTO PADRÃO INFORMAÇÕES ****************************************************************************************
            '*************************************************************************************************************************************

            Dim Str_Sql As String

            With Me.TbEntidades_Dependentes

                '*** Verifica se Recordset está aberto para realizar refresh dos dados
                If .State = 1 Then
                    ' Closing first drops any write recordset from an earlier Gravar, so the
                    ' values below come from a fresh read of the view.
                    .Close()
                End If

                Str_Sql = "SELECT * FROM DBO.SEL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after use, so a later call without a new code stops at the zero
                ' check.
                Codigo_Pesquisado = 0

                Str_Sql = String.Empty

                '*************************************************************************************************************************************
                '*** CARREGAMENTO INFORMAÇÕES PARA OS CAMPOS *****************************************************************************************
                '*************************************************************************************************************************************

                If IsNumeric(.Fields("CD_ID").Value) Then Me.lbl_ID.Text = .Fields("CD_ID").Value
                ' Each value is copied only when it passes its numeric, date or null check. A NULL
                ' column leaves the control as it was after Type_Cast.
                If IsNumeric(.Fields("CD_ITEM").Value) Then Me.ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then Me.txt_Produto.Text = .Fields("CD_MATERIAL").Value

                '*************************************************************************************************************************************
                '*** CARREGAMENTO INFORMAÇÕES DATA CADASTRO E ATUALIZAÇÃO ****************************************************************************
                '*************************************************************************************************************************************

                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                '*************************************************************************************************************************************
                '*** CARREGAMENTO INFORMAÇÕES DE RELACIONAMENTOS *************************************************************************************
                '*************************************************************************************************************************************

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Login names and the material description come from the SEL_ view that this
                ' recordset was opened on.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                '*************************************************************************************************************************************
                '*************************************************************************************************************************************
                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value
            End With

            ' txt_DescCampo keeps the focused control's loaded text. txt_Produto_Validating
            ' compares against it and skips the material lookup when the code has not changed.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If

            '*************************************************************************************************************************************
            '*************************************************************************************************************************************

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Mode 4 takes the change-log snapshot from the screen, so it must run after every
            ' field above has been filled.
            Call Controla_Botoes(4)

            '*************************************************************************************************************************************
            '*** FIM - CARREGAMENTO DAS INFORMAÇÕES DOS PADRÃO **********************************************************************************
            '*************************************************************************************************************************************

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it respects Novo's enabled state and offers to save. 2 comes
    ''' from Excluir and closes the recordset. Any other value only resets the screen.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                '*** Grava dados pendentes
                If Me.btn_Novo.Enabled = False Then Exit Sub

                ' With Editar disabled an edit or a new row may be pending. Answering No discards
                ' it.
                If Me.btn_Editar.Enabled = False Then
                    '*** Se posso editar, existem dados em edição ainda não salvos, pergunta se deseja salvar
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                '*** Fecha Recordset
                If Me.TbEntidades_Dependentes.State = 1 Then
                    Me.TbEntidades_Dependentes.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            ' Mode 1 enables the fields when the user has inclusion rights, resets both snapshots
            ' and clears the error icons.
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the entity code, name and CNPJ from the client form's default instance, so that form
    ''' must already show the entity. ed_Entidade is the value every query in this class filters by.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            Me.lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
            Me.ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid and then runs Formata_Campos. Localizar, Gravar and Excluir call it after
    ''' any change to the entity's rows.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changes no field values. It only sets the status text before and after a DoEvents.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the grid to every row of the current entity from the SEL_ view, ordered by item
    ''' number. Each call builds a new DataSet and BindingSource.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim Ds_Sql As New DataSet
            Dim Bd_Itens As New BindingSource
            Dim Str_Sql As String

            '*************************************************************************************************************************************
            '*** INÍCIO - MONTAGEM DA PESQUISA **************************************************************************************************
            '*************************************************************************************************************************************

            Str_Sql = "SELECT * FROM DBO.SEL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL WHERE (CD_ENTIDADE = " & CLng(Me.ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            '*************************************************************************************************************************************
            '*** FIM - MONTAGEM DA PESQUISA ******************************************************************************************************
            '*************************************************************************************************************************************

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa must fill a table with exactly this name, because the DataMember
            ' below looks it up by name.
            Call Set_Data_Pesquisa(Str_Sql, Ds_Sql, "SEL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL", 0)

            '*************************************************************************************************************************************
            '*** INÍCIO - CARREGA PESQUISA NO GRID ***********************************************************************************************
            '*************************************************************************************************************************************

            Bd_Itens.DataSource = Ds_Sql
            Bd_Itens.DataMember = Ds_Sql.Tables("SEL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL").TableName

            Me.dgv_Detalhamento.DataSource = Bd_Itens

            ' Row 0 is deselected so that only the remembered row stays highlighted. Index 0 needs
            ' nothing and a negative index is skipped. An index past the last row raises an error,
            ' which goes to Trata_Erros before Loading_Fim runs.
            If Linha_Atual > 0 Then
                Me.dgv_Detalhamento.Rows(0).Selected = False
                Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            ' Localizar, Gravar and Excluir start the loading indicator and all reach this method,
            ' so this call ends their indicator as well.
            Call Loading_Fim(False)

            '*************************************************************************************************************************************
            '*************************************************************************************************************************************

            Str_Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entity's items as 1, 2, 3 and so on in their current order, closing the gap a
    ''' delete leaves. Example: items 1, 2, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim Tb_Itens As New ADODB.Recordset
            Dim Str_Sql As String

            With Tb_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Str_Sql = "SELECT * FROM DBO.TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL WHERE (CD_ENTIDADE = " & CLng(Me.ed_Entidade.Text) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Itens, Str_Sql)
                Str_Sql = String.Empty

                ' An entity with no rows left skips the loop entirely.
                If .RecordCount > 0 Then
                    Dim Numero_Item As Integer = 1
                    .MoveFirst()

                    Do While Not .EOF
                        ' Rows are visited in ascending CD_ITEM order and each new number is at
                        ' most the old one. An update therefore never gives a row a number that an
                        ' unvisited row still holds, as long as item numbers within the entity are
                        ' distinct. The loop reads values from the client-side copy loaded before
                        ' any update.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL SET CD_ITEM = " & Numero_Item & " WHERE (CD_ENTIDADE = " & CLng(Me.ed_Entidade.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Numero_Item = Numero_Item + 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Tb_Itens = Nothing
            Tb_Itens = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the header of the grid's first column, then stops automatic column creation so
    ''' bindings fill only the columns defined on the grid. Load calls this before the first
    ''' Carrega_Grid_Itens.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            '*************************************************************************************************************************************
            '*** INÍCIO - MONTAGEM DO GRID DE ITENS **********************************************************************************************
            '*************************************************************************************************************************************

            '*** Centraliza cabeçalho
            '*** Posição da Coluna
            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Detalhamento.AutoGenerateColumns = False


            '*************************************************************************************************************************************
            '*** FIM - MONTAGEM DO GRID DE ITENS *************************************************************************************************
            '*************************************************************************************************************************************

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-value decimal places for the current branch and company from the shared
    ''' Codigo_Filial and Codigo_Empresa values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            '*************************************************************************************************************************************
            '*** INÍCIO - PREPARA PESQUISA *******************************************************************************************************
            '*************************************************************************************************************************************

            Dim Rst_Empresas As New ADODB.Recordset
            Dim Str_Sql As String

            With Rst_Empresas

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Str_Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_Empresas, Str_Sql)
                Str_Sql = String.Empty

                '*************************************************************************************************************************************
                '*** INÍCIO - CARREGA VARIÁVEIS PADRÃO DE CONTROLE DE TELA ***************************************************************************
                '*************************************************************************************************************************************

                If .RecordCount > 0 Then

                    ' If no settings row matches, this block is skipped and the field keeps its
                    ' previous value, 0 on a new form, not the default 2.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If

                End If

                '*************************************************************************************************************************************
                '*** FIM - CARREGA VARIÁVEIS PADRÃO DE CONTROLE DE TELA ******************************************************************************
                '*************************************************************************************************************************************

                .Close()

            End With

            Rst_Empresas = Nothing
            Rst_Empresas = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Produtos_Policia_Federal_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADO's open state. Closing only open recordsets avoids the error ADO
            ' raises when Close is called on a closed one.
            If Me.TbEntidades_Dependentes.State = 1 Then
                Me.TbEntidades_Dependentes.Close()
            End If

            Me.TbEntidades_Dependentes = Nothing

            If Me.TbEntidades.State = 1 Then
                Me.TbEntidades.Close()
            End If

            Me.TbEntidades = Nothing

            If Me.TbPermissoes.State = 1 Then
                Me.TbPermissoes.Close()
            End If

            Me.TbPermissoes = Nothing

            ' Runs after all three recordsets are released, handing the form itself to
            ' Libera_Form.
            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: each configured shortcut, pressed without Shift, runs one action. The
    ''' toolbar buttons reach these branches by sending the same keys. Keys typed inside child
    ''' controls reach this handler only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Policia_Federal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Handled stays False in every branch, so the key continues through normal
                ' processing after the action.
                e.Handled = False
                Call Novo(0)

                If Me.txt_Produto.Enabled = True Then
                    Me.txt_Produto.Focus()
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
                e.Handled = False

                ' Focus moves to the product code before Cancelar reloads or resets the row.
                If Me.txt_Produto.Enabled = True Then
                    Me.txt_Produto.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table and the view this form uses.
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL", "SEL_ENTIDADES_PRODUTOS_POLICIA_FEDERAL")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Close raises FormClosing, where pending edits trigger the save prompt.
                Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Produtos_Policia_Federal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another form set frm_Nome to CHAMOU_CADASTRO and a positive Codigo_Pesquisado, that row
    ''' is loaded right after Load's Novo(0). The method then returns before maximizing. In every
    ''' other case the window is only maximized.
    ''' </summary>
    Private Sub frm_Entidades_Produtos_Policia_Federal_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            '*** Verifica se chamou a pesquisa para consulta
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Produtos_Policia_Federal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            '*************************************************************************************************************************************
            '*** INÍCIO DO CÓDIGO - FUNÇÕES PADRÃO DE TODOS OS FORMULÁRIOS
            '*************************************************************************************************************************************

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            ' TbPermissoes has been filled by Get_Permissao_Usuario before this point. Everything
            ' that follows, down to Novo(0) and Controla_Botoes, reads its flags.
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Cria_TxtFoco(Me)

            '*************************************************************************************************************************************
            '*** FIM DO CÓDIGO - FUNÇÕES PADRÃO DE TODOS OS FORMULÁRIOS *************************************************************************
            '*************************************************************************************************************************************

            '*************************************************************************************************************************************
            '*** INÍCIO DO CÓDIGO - FUNÇÕES ESPECÍFICAS DESTE FORMULÁRIO *************************************************************************
            '*************************************************************************************************************************************

            '*** Configura Cursor Client
            Me.TbEntidades_Dependentes.ActiveConnection = ConexaoBd.CnBanco
            ' Localizar and Gravar open TbEntidades_Dependentes without passing a connection, so
            ' they depend on the connection and client cursor set here.
            Me.TbEntidades_Dependentes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Me.TbEntidades.ActiveConnection = ConexaoBd.CnBanco
            Me.TbEntidades.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            '*************************************************************************************************************************************
            '*** FIM DO CÓDIGO - FUNÇÕES ESPECÍFICAS DESTE FORMULÁRIO ****************************************************************************
            '*************************************************************************************************************************************

            Call Alinha_Header()
            ' Order matters. The header fills ed_Entidade, which the grid query converts with
            ' CLng, and Novo(0) then puts the screen into new-record mode.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Produtos_Policia_Federal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without alter rights close the form with no prompt and no validation check.
            If TbPermissoes!X_Alterar = True Then
                ' After the prompt, any error icon still present cancels the close. A Yes whose
                ' save fails validation keeps the form open, and a No clears the icons first so
                ' the close goes ahead. The same final check also runs when no edit was pending.
                If Me.btn_Editar.Enabled = False Then
                    '*** Dados pendentes então pergunta o que fazer
                    Select Case MsgBox(Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            '*** Salva dados
                            Call Gravar(0)

                        ' Clearing the icons is what lets the final check pass, so the form closes
                        ' without saving.
                        Case MsgBoxResult.No
                            '*** Não Salva Dados

                            '*** Verifica se existem obrigatórios falando para validar
                            frm_Principal.ErrorProvider.Clear()

                            '*** Verificação standard para permitir fechar form com todos os campos obrigatórios informados
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent itself is closing, this form is disposed
                                ' directly.
                                MyBase.Dispose()
                            End If

                        Case MsgBoxResult.Cancel
                            '*** Aborta Fechamento Form e Cancela Procedimento
                            e.Cancel = True
                            Exit Sub

                    End Select
                End If

                '*** Verifica se campos ainda não validados estão impedindo fechar form
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons send their shortcut key instead of calling the action, so the KeyDown handler is the
    ''' one path for both mouse and keyboard. Busca_Descricao_Tecla gives the key name inside the
    ''' braces SendKeys expects.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Goes through KeyDown to Me.Close, which raises FormClosing and its save prompt.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' An empty grid has no current row to read, so the handler stops here.
            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Needs a grid column named CD_ID. Localizar reads and then clears this global.
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            ' The row index is kept so the grid reload inside Localizar reselects the same row.
            Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history needs a saved row. Before the log search opens, frm_Nome is set to
        ' this form's name.
        If IsNumeric(Me.lbl_ID.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    ''' <summary>
    ''' Pairs with the LostFocus handler below. The text argument is this field's description.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        '*** ComFoco(Formulário,Objeto,Código do Campo)
        Call ComFocus(Me, Me.txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        '*** SemFoco(Formulário,Objeto,Código do Campo)
        Call SemFocus(Me, Me.txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try

            ' The search key opens the same material search as the button next to the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is passed through Letras with False before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Looks up the typed product code as a material, or opens the material search for text that is
    ''' not a number.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            '*** Verifica se campo foi alterado
            If Me.txt_Produto.Text = txt_DescCampo Then Exit Sub

            ' Unchanged text was handled above, so from here on the code differs from the last
            ' loaded value.
            If IsNumeric(Me.txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim Tb_Pesq As New ADODB.Recordset
                Dim Str_Sql As String

                With Tb_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only non-service materials are accepted, either with no branch list or with
                    ' this branch in their semicolon list. Example: CD_FILIAL_MATERIAL '1;3'
                    ' matches branch 3 through the '%;3' pattern.
                    Str_Sql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE X_SERVICO = 0 AND CD_MATERIAL = " & CLng(Me.txt_Produto.Text) & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Pesq, Str_Sql)
                    Str_Sql = String.Empty

                    ' e.Cancel keeps focus in the box until a valid code is entered. The error
                    ' icon also blocks Gravar.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A found code shows its description and clears the icon, so Gravar's
                        ' check passes for this field.
                        Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Tb_Pesq = Nothing
                Tb_Pesq = Nothing

            Else

                If Me.txt_Produto.Text <> "" Then
                    ' Text that is not a number opens the material search. frm_Nome gets the first
                    ' 19 characters of the form name, here frm_Entidades_Produ, while
                    ' btn_Produto_Click passes the full name.
                    frm_Nome = Mid(Me.Name, 1, 19)
                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    ' If the search did not put a numeric code back, the box and description are
                    ' cleared and the error removed, so focus can leave the field.
                    If IsNumeric(Me.txt_Produto.Text) = False Then
                        Me.txt_Produto.Text = ""
                        Me.lbl_Produto.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                Else
                    ' An empty box clears the description and the icon. Gravar still flags the
                    ' empty code when saving.
                    Me.lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try

            ' The full form name goes into frm_Nome here, unlike the 19-character prefix that
            ' txt_Produto_Validating uses.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
