' Runs a Windows Forms screen that creates, loads, edits, deletes and prints rows of
' TBL_ENDERECO_PAIS, using ADODB over the shared CnBanco connection. Toolbar clicks never act
' directly. Each click sends its shortcut key with SendKeys, and frm_Pais_KeyDown hands it to
' Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio, so mouse and keyboard share
' one path. Controla_Botoes is the one place that sets buttons and field editability, based on the
' permission row in TbPermissoes, which Load must fetch before anything reads it. Module-level
' globals such as Codigo_Pesquisado, frm_Nome and txt_DescCampo carry the chosen key and the
' pre-edit text between this form, the search screens and the validators, while the two Vetor
' arrays hold screen snapshots so edits to a loaded record can be written to the change history.
Imports System.ComponentModel

Public Class frm_Pais

#Region "Variáveis"
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' read by most routines below, so it must be open whenever they run. FormClosed closes it and
    ''' sets it to Nothing.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset 'Permissões para o usuário logado
    'VARIÁVEIS PARA GRAVAR HISTÓRICO DE ALTERAÇÕES NOS REGISTROS
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot for the next save. A length of 1 is the reset state set by
    ''' Controla_Botoes(1) and means there is no baseline yet, so no history is written.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
#End Region

#Region "Rotinas Gerais"
    ''' <summary>
    ''' Copies icons from frm_Principal's shared image list by fixed index. The list must hold at
    ''' least 97 images, because the history button uses index 96; otherwise the lookup throws and
    ''' goes to Trata_Erros, and only the buttons assigned before that point keep their icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'MONTA MENU COM AS IMAGENS CARREGADAS DO FORMULÁRIO PAI
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 means a new record, 3 means editing and 4 means saved or viewing; any other value
    ''' only updates the status text. When the user has none of the three permissions, the command
    ''' is ignored and Habilita_Campo(2) is applied. btn_Editar being disabled also serves as the
    ''' "record is being edited" flag read by Novo, Relatorio, FormClosing and the search key.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'SE TODAS AS OPÇÕES FOREM INATIVAS DESATIVA OS BOTÕES SALVAR / EDITAR / EXCLUIR
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status text repaint before the work below runs.
            Call Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
            TbPermissoes.Fields("X_EXCLUIR").Value = False And _
            TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete is enabled on a new record so that Excluir's "Cancelar
                            ' Cadastro?" branch can discard the unsaved entry.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element marks "no baseline", so the
                        ' first save of a new record writes no history and only sets the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        ' The code box stays enabled in new mode so that a code can be typed to
                        ' look up an existing row (see txt_Codigo_Validating).
                        txt_Codigo.Enabled = True
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Prefilled with Busca_MaxItem's result for CD_PAIS as a suggestion.
                        ' Gravar never reads txt_Codigo; the stored key comes back from the row
                        ' into lbl_Cod.
                        txt_Codigo.Text = Busca_MaxItem("CD_PAIS", "TBL_ENDERECO_PAIS", "")

                        'LIMPA CAPTURADOR DE ERRO
                        Call frm_Principal.ErrorProvider.Clear()
                    ' Does nothing when the user lacks X_ALTERAR, leaving the buttons as they
                    ' were.
                    Case 3 'ALTERAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' The key and both sigla boxes stay locked even after
                            ' Habilita_Campo(1). Gravar never writes DS_SIGLA_A2 or DS_SIGLA_A3,
                            ' so those fields are only shown.
                            txt_Codigo.Enabled = False
                            txtSiglaA2.Enabled = False
                            txtSiglaA3.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Reached after each successful Gravar(0) and at the end of each Localizar. It
                    ' locks fields, turns off Salvar, Excluir and Cancelar, and turns Novo and
                    ' Editar back on only as permissions allow.
                    Case 4 'SALVAR OU EDITAR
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

                        'LIMPA CAPTURADOR DE ERRO
                        Call frm_Principal.ErrorProvider.Clear()


                        ' Trace: Localizar on row 12 ends here with Anterior still at length 1, so
                        ' nothing is written and the loaded screen becomes the baseline. The user
                        ' then edits and saves, this runs again, and if that baseline has more
                        ' than one element, Grava_Vetor_Dados_Tela receives both arrays under
                        ' lbl_Cod's key.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENDERECO_PAIS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline that the next save is compared
                        ' against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            'FINALIZA MENSAGEM DE ESPERA DE CONFIGURAÇÃO DE ACESSO DO USUÁRIO NO MENU
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only the record on screen, so it needs a stored key first. An unsaved record is saved
    ''' without asking, and printing stops if lbl_Cod is still not numeric afterwards, for example
    ''' when validation blocked the save. A stored record being edited by a user with edit
    ''' permission gets a save prompt; answering No prints the version already in the database.
    ''' </summary>
    Private Sub Relatorio()
        Try
            'VERIFICA SE EXISTE CÓDIGO TEMPORÁRIO PARA GRAVAR O REGISTRO NO BANCO DE DADOS
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Call Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Example: lbl_Cod "12" gives "{TBL_ENDERECO_PAIS.CD_PAIS} = 12". This is placed in
            ' the global Ds_Formula_Relatorio before Centra_Relatorio is called for
            ' rel_Paises.lay.
            Ds_Formula_Relatorio = "{TBL_ENDERECO_PAIS.CD_PAIS} = " & lbl_Cod.Text 'FÓRMULA PARA FILTRAR DADOS NO RELATÓRIO  

            Call Centra_Relatorio("rel_Paises.lay", "RELAÇÃO DE PAÍSES CADASTRADOS.", "Relatório de Paises Cadastrados", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' This guard keeps the shortcut from going around the button state, since
            ' Controla_Botoes decides when editing is allowed.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Pais.Enabled = True Then
                Call txt_Pais.Focus()
            End If
            'FINALIZA MENSAGEM DE ESPERA DE ALTERAÇÃO DE DADOS
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a stored record, it reloads the row from the database through Codigo_Pesquisado and
    ''' Localizar, which discards edits and returns to view mode. For an unsaved one, it clears the
    ''' screen and restarts new mode with a fresh suggested code.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
                Exit Sub
            End If
            'LIMPA TODOS OS CONTROLES DO TIPO TEXTO E GROUPBOX
            Call Type_Cast(Me)
            Controla_Botoes(1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Has two meanings depending on state. With a numeric lbl_Cod it deletes that row; without one
    ''' it only asks whether to drop the unsaved entry. Both paths end in Novo(2), which skips
    ''' Novo's button guard and save prompt because Comando is not 0.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Call Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter on this prompt
                ' does not delete.
                If MsgBox("Confirma Exclusão do País : " & txt_Pais.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                'INICIA MENSAGEM DE ESPERA DE EXCLUSÃO DOS DADOS
                Call Loading_Inicia(False)
                'EXCLUI DADOS DA TABELA INFORMADA
                Call Deleta_Dados("TBL_ENDERECO_PAIS", "(CD_PAIS = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Call Novo(2)
            If txt_Pais.Enabled = True Then
                Call txt_Pais.Focus()
            End If
            'FINALIZA MENSAGEM DE ESPERA DE EXCLUSÃO DOS DADOS
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts when lbl_Cod is not numeric and otherwise updates that row. Any early exit leaves
    ''' btn_Salvar enabled, while success with Comando 0 disables it through Controla_Botoes(4);
    ''' Novo tests btn_Salvar after calling here to know whether the save went through. Every call
    ''' shown here passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab keystroke so focus leaves the field being typed in.
            Call SendKeys.Send("{TAB}")

            ' These checks repeat the field validators, so a save is blocked even for a field that
            ' was never visited.
            If Trim(txt_Pais.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "Nome do País é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Bacen.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do País no Banco Central é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'VERIFICA SE EXISTE CAMPOS PENDENTES DE VALIDAÇÃO
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            'INICIA MENSAGEM DE ESPERA DE GRAVAÇÃO DOS DADOS
            Call Loading_Inicia(False)

            'INSTANCIA PESQUISA PARA GRAVAÇÃO DA INFORMAÇÃO 
            Dim tb As New ADODB.Recordset
            ' The recordset is bound to the shared connection with a client-side cursor and closed
            ' at the end of the success path.
            tb.ActiveConnection = CnBanco
            tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            'SE EXISTIR UM RECORDSET FECHA ANTES DE NOVO COMANDO
            If tb.State = ADODB.ObjectStateEnum.adStateOpen Then tb.Close()

            Dim Busca As String = ""
            ' For a new record, the CD_PAIS = 0 query serves only to get an updatable recordset
            ' with the table's columns, to which AddNew then appends.
            If IsNumeric(lbl_Cod.Text) Then
                Busca = "SELECT * FROM DBO.TBL_ENDERECO_PAIS WHERE (CD_PAIS = " & lbl_Cod.Text & ")"
            Else
                Busca = "SELECT * FROM DBO.TBL_ENDERECO_PAIS WHERE (CD_PAIS = 0)"
            End If

            'INFORMA COMANDO SQL QUE SERÁ EXECUTADO
            Call tb.Open(Busca, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            ' The creator column CD_USUARIO is set only on insert; CD_USUARIOAT below is stamped
            ' on every save.
            If IsNumeric(lbl_Cod.Text) = False Then
                'ADICIONA NOVO REGISTRO DE INCLUSÃO
                Call tb.AddNew()
                'GRAVA DADOS DO LOG DE ACESSO DO USUÁRIO PARA CRIAÇÃO DO REGISTRO
                tb.Fields("CD_USUARIO").Value = Codigo_Usuario
            End If

            'GRAVA DADOS DO LOG DE ACESSO DO USUÁRIO PARA ATUALIZAÇÃO DO REGISTRO
            tb.Fields("CD_USUARIOAT").Value = Codigo_Usuario

            'GRAVA DEMAIS INFORMAÇÕES DO SEU USUÁRIO
            tb.Fields("DS_PAIS").Value = txt_Pais.Text
            ' A blank or non-numeric Polícia Federal code is stored as NULL; for example, ""
            ' becomes DBNull, while "105" is written as typed.
            tb.Fields("CD_PAIS_POLICIA_FEDERAL").Value = If(IsNumeric(txtCodigoPoliciaFederal.Text), txtCodigoPoliciaFederal.Text, DBNull.Value)
            ' txt_Bacen was checked as numeric above, so only numeric text reaches this column.
            tb.Fields("CD_PAIS_BACEN").Value = txt_Bacen.Text

            'GRAVA DATAHORA DE ATUALIZAÇÃO DO REGISTRO
            tb.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            'SALVA INFORMAÇÕES
            Call tb.Update()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'HABILITA CONTROLE DE ACESSO DOS ITENS DO MENU
            If Comando = 0 Then
                ' Runs before the new key is copied into lbl_Cod below, so Controla_Botoes(4) sees
                ' the record still without a key.
                Controla_Botoes(4)
            End If

            ' This code never assigns CD_PAIS, so on insert the value read back after Update is
            ' whatever the stored row holds. Copying it into lbl_Cod turns later saves on this
            ' screen into updates.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = tb.Fields("CD_PAIS").Value
            End If
            tb.Close()

            'FINALIZA MENSAGEM DE ESPERA DE GRAVAÇÃO DOS DADOS
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose key is in the global Codigo_Pesquisado, which is set by the search
    ''' screen, txt_Codigo_Validating, Cancelar or an opening screen (see Shown). A value of 0 means
    ''' nothing was chosen, and the screen is left as it is.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            'LIMPA TODOS OS CONTROLES DO TIPO TEXTO E GROUPBOX
            Call Type_Cast(Me)
            'INICIA MENSAGEM DE ESPERA DE LOCALIZAÇÃO DOS DADOS
            Call Loading_Inicia(False)
            'INSTANCIA PESQUISA PARA RETORNO DA INFORMAÇÃO 
            Dim tb As New ADODB.Recordset
            tb.ActiveConnection = CnBanco
            tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            'SE EXISTIR UM RECORDSET FECHA ANTES DE NOVO COMANDO
            If tb.State = ADODB.ObjectStateEnum.adStateOpen Then tb.Close()
            'INFORMA COMANDO SQL QUE SERÁ EXECUTADO
            Call tb.Open("SELECT * FROM DBO.SEL_ENDERECO_PAIS WHERE (CD_PAIS = " & Codigo_Pesquisado & ")", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Reset right after use so a later Localizar or Shown does not reload the same row.
            Codigo_Pesquisado = 0
            If IsNumeric(tb.Fields("CD_PAIS").Value) Then
                lbl_Cod.Text = tb.Fields("CD_PAIS").Value
            End If
            If IsNumeric(tb.Fields("CD_PAIS").Value) Then
                txt_Codigo.Text = tb.Fields("CD_PAIS").Value
            End If

            ' DBNull columns are skipped, so their boxes stay empty after the clear above.
            If IsDBNull(tb.Fields("CD_PAIS_POLICIA_FEDERAL").Value) = False Then txtCodigoPoliciaFederal.Text = tb.Fields("CD_PAIS_POLICIA_FEDERAL").Value
            If IsDBNull(tb.Fields("CD_PAIS_BACEN").Value) = False Then txt_Bacen.Text = tb.Fields("CD_PAIS_BACEN").Value
            If IsDBNull(tb.Fields("DS_PAIS").Value) = False Then txt_Pais.Text = tb.Fields("DS_PAIS").Value
            If IsDBNull(tb.Fields("DS_SIGLA_A2").Value) = False Then txtSiglaA2.Text = tb.Fields("DS_SIGLA_A2").Value
            If IsDBNull(tb.Fields("DS_SIGLA_A3").Value) = False Then txtSiglaA3.Text = tb.Fields("DS_SIGLA_A3").Value
            ' The stored X_ATIVO value becomes the list position, so 0 selects the first entry and
            ' 1 the second.
            cmbAtivo.SelectedIndex = Convert.ToInt32(tb.Fields("X_ATIVO").Value)
            ' The date labels are filled only when the column holds a date.
            If IsDate(tb.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = tb.Fields("DT_CADASTRO").Value
            End If
            If IsDate(tb.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = tb.Fields("DT_ATUALIZACAO").Value
            End If
            If IsDBNull(tb.Fields("DS_LOGIN").Value) = False Then
                lbl_Usuario.Text = tb.Fields("DS_LOGIN").Value
            End If
            If IsDBNull(tb.Fields("DS_LOGINAT").Value) = False Then
                lbl_UsuarioAt.Text = tb.Fields("DS_LOGINAT").Value
            End If
            tb.Close()

            ' The focused control's text becomes the baseline; txt_Pais_Validating and
            ' txt_Codigo_Validating exit early while a field still equals it.
            If Not Me.ActiveControl Is Nothing Then
                'PEGA VALOR DO CAMPO PESQUISADO SE FOR ALTERADO PARA GRAVAR OBSERVAÇÃO
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Returns to view mode and takes the snapshot that later edits are compared against.
            Controla_Botoes(4)

            'FINALIZA MENSAGEM DE ESPERA DE LOCALIZAÇÃO DOS DADOS
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it obeys btn_Novo and, while a record is being edited, offers
    ''' to save. If that save leaves btn_Salvar enabled, it failed, and the screen stays on the
    ''' record. Other values (Excluir passes 2) go straight to clearing and new mode.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            'INICIA MENSAGEM DE ESPERA DE CRIAÇÃO DE UM NOVO REGISTRO
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Call Application.DoEvents()
            If Comando = 0 Then
                'SE O BOTÃO NOVO ESTIVER DESATIVADO VOLTA EXECUÇÃO 
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            'LIMPA TODOS OS CONTROLES DO TIPO TEXTO E GROUPBOX
            Call Type_Cast(Me)
            'HABILITA CONTROLE DE ACESSO DOS ITENS DO MENU
            Call Controla_Botoes(1)
            'FINALIZA MENSAGEM DE ESPERA DE CRIAÇÃO DE UM NOVO REGISTRO
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotinas do Form"
    ''' <summary>
    ''' Closes and releases the permission recordset, then hands the form to Libera_Form; nothing
    ''' may read TbPermissoes after this.
    ''' </summary>
    Private Sub frm_Pais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts only users with edit permission, and only while editing; Cancel is the default
    ''' button and keeps the form open. Afterwards e.Cancel takes Verifica_ErrorProvider's result,
    ''' so pending field errors, such as those left by a Yes whose save failed validation, also keep
    ''' it open. Users without edit permission close with no prompt or check.
    ''' </summary>
    Private Sub frm_Pais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'CASO ALTERADO E NÃO SALVO CONFIRMA GRAVAÇÃO EM ENVIO DO COMANDO PARA FECHAR A TELA
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", CType(MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, MsgBoxStyle), My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            'LIMPA CAPTURADOR DE ERRO
                            Call frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declined to save, the
                            ' form is disposed right away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                'VERIFICA SE EXISTE CAMPOS PENDENTES DE VALIDAÇÃO
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles every toolbar action, because each button replays its Cd_* key through SendKeys.
    ''' Shortcuts act only when Shift is not held, and e.Handled stays False so the key still goes
    ''' on to the focused control.
    ''' </summary>
    Private Sub frm_Pais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Pais.Enabled = True Then
                    Call txt_Pais.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before opening the search, it offers to save an edit in progress, but only when
                ' Verifica_Localizar confirms that lbl_Cod's row exists. The default answer is No,
                ' which clears the error marks instead.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ENDERECO_PAIS", "CD_PAIS", 0) Then
                            If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                'LIMPA CAPTURADOR DE ERRO
                                Call frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                'VERIFICA SE EXISTE CAMPOS PENDENTES DE VALIDAÇÃO            
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome is set before the search screen opens. Localizar runs right after and
                ' does nothing if Codigo_Pesquisado is still 0.
                frm_Nome = Me.Name & "_Pais"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Pais", False, False)
                Call Localizar()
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
                If txt_Pais.Enabled = True Then
                    Call txt_Pais.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENDERECO_PAIS", "SEL_ENDERECO_PAIS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form passes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0), whose Controla_Botoes(1) reads
    ''' TbPermissoes. Novo(0) then leaves the form in new mode, unless btn_Novo starts disabled, in
    ''' which case it exits early.
    ''' </summary>
    Private Sub frm_Pais_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Another screen can open this form on a record by setting frm_Nome to "CHAMOU_CADASTRO" and
    ''' Codigo_Pesquisado to a positive key. Loading in Shown runs after Load's Novo(0) has reset
    ''' the screen.
    ''' </summary>
    Private Sub frm_Pais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotinas do txt_Pais"
    Private Sub txt_Pais_GotFocus(sender As Object, e As EventArgs) Handles txt_Pais.GotFocus
        Call ComFocus(Me, txt_Pais, "Nome txt_Pais.", 0)
    End Sub

    Private Sub txt_Pais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pais.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Skips validation while the text still equals txt_DescCampo, the value captured by Localizar.
    ''' An empty message clears the error mark set earlier.
    ''' </summary>
    Private Sub txt_Pais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pais.Validating
        Try
            If txt_Pais.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Pais.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "O Nome do País é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotinas das Botões do Menu"
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Like every toolbar button here, it only replays its shortcut; the work happens in
            ' frm_Pais_KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search shortcut is handled.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_Pais_TextChanged(sender As Object, e As EventArgs) Handles txt_Pais.TextChanged

    End Sub

    Private Sub txt_Pais_LostFocus(sender As Object, e As EventArgs) Handles txt_Pais.LostFocus
        Call SemFocus(Me, txt_Pais, 1)
    End Sub

    Private Sub txt_Bacen_GotFocus(sender As Object, e As EventArgs) Handles txt_Bacen.GotFocus
        Call ComFocus(Me, txt_Bacen, "Código do País no Banco Central.", 1)
    End Sub

    Private Sub txt_Bacen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Bacen.KeyPress
        ' Numeros receives the character code, and its result replaces the key, so it must return
        ' a valid char code for Convert.ToChar.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Bacen_LostFocus(sender As Object, e As EventArgs) Handles txt_Bacen.LostFocus
        Call SemFocus(Me, txt_Bacen, 1)
    End Sub

    Private Sub txt_Bacen_Validating(sender As Object, e As CancelEventArgs) Handles txt_Bacen.Validating
        'VALIDAÇÃO DE NÚMERO
        If IsNumeric(txt_Bacen.Text) = False Then
            'INFORMA ERRO DE PREENCHIMENTO NÃO VALIDADO DO CONTROLE
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do País no Banco Central é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            ' An empty message clears the mark once the Bacen code is numeric; Gravar repeats the
            ' same check before saving.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Only stored records have a key to look up; frm_Nome is set to this form's name before
    ''' frm_PesqLog_Alteracoes opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        'INICIAR PESQUISA DO LOG PARA ESTE REGISTRO
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed key and never assigns keys. Unchanged text (equal to txt_DescCampo) and
    ''' non-numeric text do nothing. Example: typing 55 when row 55 exists loads it through
    ''' Codigo_Pesquisado and Localizar; typing a missing code shows a warning, clears the box and
    ''' restarts new mode with Novo(0), which may first offer to save.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then

                Dim tb As New ADODB.Recordset
                Dim QUERY As String

                'INICIA MENSAGEM DE ESPERA DE PESQUISA DE DADOS
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Call Application.DoEvents()

                'SELECIONA INFORMAÇÕES DO REGISTRO
                With tb
                    'EFETUA CONEXÃO PARA OBTER INFORMAÇÕES DO REGISTRO
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount below report the real number of rows.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'COMANDO SQL A SER PROCESSADO
                    QUERY = "SELECT CD_PAIS FROM DBO.TBL_ENDERECO_PAIS WHERE (CD_PAIS = " & txt_Codigo.Text & ")"

                    'EXECUTA A PESQUISA SOLICITADA
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb, QUERY)

                    'LIMPA COMANDO EXECUTADO
                    QUERY = String.Empty

                    'DEFINE INFORMAÇÕES DO REGISTRO
                    If .RecordCount > 0 Then
                        ' The key read from the database, not the typed text, is what gets passed
                        ' to Localizar.
                        Codigo_Pesquisado = .Fields("CD_PAIS").Value
                        Call Localizar()

                    Else
                        Call MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Pais.Enabled = True Then
                            Call txt_Pais.Focus()
                        End If

                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    'FECHA CONEXÃO COM O BANCO DE DADOS
                    .Close()

                End With

                'LIMPA INSTANCIAMENTO DE OBJETOS
                tb = Nothing

            End If

            'FINALIZA MENSAGEM DE ESPERA DE PESQUISA DE DADOS
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Polícia Federal box uses the same Numeros filter; Gravar stores NULL when it holds no
    ''' number.
    ''' </summary>
    Private Sub txtCodigoPoliciaFederal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoPoliciaFederal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
