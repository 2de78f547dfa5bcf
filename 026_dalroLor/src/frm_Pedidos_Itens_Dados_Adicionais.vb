' Edits the extra data of one order-item row: minimum height and width, plus optional command and
' model text. On load the form reads the user's permission row and copies the header labels from
' the parent order-item form. It then loads the row whose ID is in lbl_ID, and Localizar leaves
' the form in edit mode through Controla_Botoes(3). The Edit, Save, Cancel, Help, Info and Exit
' buttons send their configured shortcut keys to the form, and the KeyDown handler routes most of
' these keys to Gravar, Alterar, Cancelar, the table-info window or Close. Gravar writes the row
' through an ADO recordset with pessimistic locking, reloads it, passes before and after snapshots
' of the controls to the change-history writer, and closes the form. Button enabled states act as
' the mode flags: a disabled Edit button means an unsaved edit is in progress.
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient

Public Class frm_Pedidos_Itens_Dados_Adicionais
    '**********************************************
    '**** DECLARAÇÃO DE VARIÁVEIS - INCIO *********
    '**********************************************
    '******************************************************************************* Tabelas de Dados
    Dim Tb_DadosAdicionais As Recordset = New Recordset()
    ''' <summary>
    ''' The current user's permission row for this form, filled in Load. Its X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags drive every button decision in Controla_Botoes and the save prompt in
    ''' FormClosing, so it must be open before either runs.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset()

    '*******************************************************************************
    '******************************************************************************* Pesquisa Clientes
    Dim Ds_Pesquisa As New DataSet()
    Dim Bs_Pesquisa As New BindingSource
    Dim Dt_Adapter As OleDb.OleDbDataAdapter
    Dim myDA As SqlDataAdapter
    Dim myDataSet As DataSet

    '*******************************************************************************
    Dim Nr_Umidade As String
    ''' <summary>
    ''' When Cod_Entidade is greater than zero, Controla_Botoes(1) copies it and Desc_Entidade into
    ''' the code and product labels.
    ''' </summary>
    Dim Cod_Entidade As Long
    Dim Desc_Entidade As String
    ''' <summary>
    ''' Per company and branch configuration flags. Load reads them after Localizar, so they are
    ''' still False during the first load. When True, Gravar refuses to save with blank command or
    ''' model text, and the Validating handlers show the error icon.
    ''' </summary>
    Dim X_UtilizaComando As Boolean = False
    Dim X_UtilizaModelo As Boolean = False
    ''' <summary>
    ''' Snapshots of the screen values used for the change log. A length of 1 (the ReDim(0) state)
    ''' means no snapshot has been taken. Controla_Botoes(3) fills the "before" array once, and
    ''' Controla_Botoes(4) fills the "after" array, logs the difference and then makes it the new
    ''' "before".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String


    '**********************************************
    '**** DECLARAÇÃO DE VARIÁVEIS - FIM ***********
    '**********************************************

    Private Function Get_Permissao_User_OLD() As Byte
        ' Looks up this form name and the current user in the permissions view and marks the
        ' caption read-only when the user may not insert, delete or alter.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                'Pesquisar permissões do usuário para este formulário
                Dim S_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, S_Sql)
                S_Sql = String.Empty
                ' All three flags must be False for the suffix. A user with only X_EXCLUIR keeps
                ' the normal caption.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' The indices are positions in the main form's shared image list, so reordering that list
    ''' changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 is New, 3 is Edit and 4 is Saved. Any other value changes only the status text.
    ''' Habilita_Campo(1) goes with enabling Save and Habilita_Campo(2) with disabling it.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With no insert, delete or alter permission, the form is locked whatever the command.
            ' The Select is skipped, so no snapshot is taken and nothing reaches the change log.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            ' Delete is enabled in New mode as well; Excluir then offers to cancel
                            ' the entry when lbl_Cod is not numeric.
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means the next edit-mode pass takes a new
                        ' "before" image.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The entity labels are filled only for a positive code; zero or a
                        ' negative code leaves the labels as they were.
                        If Cod_Entidade > 0 Then
                            lbl_Cod.Text = Cod_Entidade
                            lbl_Produto.Text = Desc_Entidade
                        End If
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar
                        ' Without X_ALTERAR the buttons keep their current states, but the
                        ' before-snapshot below is still taken.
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
                        ' The "before" image is taken once, on the first edit-mode pass.
                        If Vetor_Dados_Anterior.Length <= 1 Then Vetor_Dados_Anterior = Carrega_Vetor_Dados_Tela(Me)

                    ' Trace of a save: Localizar had called Controla_Botoes(3), so the "before"
                    ' array holds the loaded values. Gravar calls Localizar again, and Case 3 does
                    ' not retake the snapshot because the array is already longer than 1. Case 4
                    ' then captures the saved screen and compares the two arrays.
                    Case 4 'Salvo!
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' New and Edit return only for users with the matching permission.
                            ' Save, Delete and Cancel are switched off until the next mode change.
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

                        '*******************************************************************************
                        '* GRAVA O VETOR COM OS VALORES DOS CONTROLES PARA AVALIAÇÃO POSTERIOR
                        '* CASO OS VALORES ANTES E DEPOIS DA ALTERAÇÃO SEJAM DIFERENTES (OU SEJA, 
                        '* OCORREU ALTERAÇÃO) OS DADOS SERÃO GRAVADOS NA TABELA DE LOG / HISTÓRICO
                        '*******************************************************************************
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' The guard skips logging when no "before" image exists, as after Case 1
                        ' has reset both arrays.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' The history record is keyed by the row ID in lbl_ID, not by the
                            ' entity code.
                            Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Promoting the current snapshot means a second save in the same session
                        ' is compared with the last saved state, not with the state first loaded.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 is a user request that checks the buttons and may offer to save first. Comando 2
    ''' is the cancel or delete path, which also closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Edit button means an edit is in progress, so the user is asked
                ' whether to save it before starting a new entry.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' Gravar returns with Save still enabled when a check fails, so this
                        ' detects a failed save and keeps the current entry on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then '--- Cancelar
                ' Closing the recordset here makes the next Gravar open TBL_PEDIDOS_ITENS by
                ' lbl_ID instead of reusing the view recordset.
                If Tb_DadosAdicionais.State = ObjectStateEnum.adStateOpen Then Tb_DadosAdicionais.Close()
            End If
            Type_Cast(Me)
            ' Case 1 also clears both snapshots, so no history is written until the next edit-mode
            ' pass takes a new "before" image.
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Both measurement boxes are normalised whichever one triggered the call. Non-numeric text
    ''' becomes 0, then each value gets four decimals with group separators. For example, blank or
    ''' "abc" becomes "0.0000" and 12.5 becomes "12.5000". The separators follow the current
    ''' culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_NrAltura_Minima.Text) = False Then txt_NrAltura_Minima.Text = 0
            If IsNumeric(txt_NrLargura_Minima.Text) = False Then txt_NrLargura_Minima.Text = 0

            ' Gravar later converts these texts with CDbl, which relies on this step having left
            ' numeric text.
            txt_NrAltura_Minima.Text = Format(CDbl(txt_NrAltura_Minima.Text), "#,####0.0000")
            txt_NrLargura_Minima.Text = Format(CDbl(txt_NrLargura_Minima.Text), "#,####0.0000")

            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The Edit button state doubles as the permission and mode check, so the shortcut key
            ' is ignored when the button is off.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)

            If txt_NrAltura_Minima.Enabled = True Then txt_NrAltura_Minima.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' With a valid row ID, cancelling reloads the row from the database and discards the
            ' edits on screen; Localizar re-enters edit mode. Without an ID, the form is reset to
            ' a blank New state.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The Delete button state is the gate, and it is on only in New mode or in edit mode
            ' for users with X_EXCLUIR.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A numeric entity code means data exists. The confirmation defaults to No, and on Yes
            ' the rows matching CD_ENTIDADE are removed. Without a code, the user is only asked
            ' whether to abandon the entry.
            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Produto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_PEDIDOS_ITENS", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Both branches end in Novo(2), which closes the recordset and returns the form to the
            ' New state.
            Novo(2)

            If txt_NrAltura_Minima.Enabled = True Then txt_NrAltura_Minima.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The Tab moves focus out of the current box so its Validating handler can format the
            ' number or flag a blank required field. The DoEvents below lets the queued keystroke
            ' be processed before the values are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The row ID is the key of the update query, so saving stops when it is not numeric.
            If Not IsNumeric(lbl_ID.Text) Then
                MsgBox("Lançamento não Localizado!", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If
            ' Each failed required-field check exits with Save still enabled, and Novo relies on
            ' that to detect a failed save.
            If X_UtilizaComando = True Then
                If Trim(txt_Comando.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Comando, "O Comando é obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If
            If X_UtilizaModelo = True Then
                If Trim(txt_Modelo.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "O Modelo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With Tb_DadosAdicionais
                Dim X_SQL As String = ""
                ' The recordset is normally already open from Localizar. The direct table query is
                ' used only after it has been closed.
                If .State = ObjectStateEnum.adStateClosed Then
                    X_SQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_ID = " & lbl_ID.Text & ")"
                    .Open(X_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    X_SQL = String.Empty
                End If
                ' When no row matches, nothing is written, but the reload and close below still
                ' run.
                If .RecordCount > 0 Then
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("NR_ALTURA_ITEM").Value = CDbl(txt_NrAltura_Minima.Text)
                    .Fields("NR_LARGURA_ITEM").Value = CDbl(txt_NrLargura_Minima.Text)
                    ' Blank or whitespace-only text is stored as NULL instead of an empty string.
                    If Trim(txt_Comando.Text) <> "" Then
                        .Fields("DS_COMANDO").Value = txt_Comando.Text
                    Else
                        .Fields("DS_COMANDO").Value = DBNull.Value
                    End If
                    If Trim(txt_Modelo.Text) <> "" Then
                        .Fields("DS_MODELO").Value = txt_Modelo.Text
                    Else
                        .Fields("DS_MODELO").Value = DBNull.Value
                    End If

                    ' The update timestamp comes from the database server, not the local clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                    .Update()
                End If
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading refreshes the labels and passes through Controla_Botoes(3) before
            ' Controla_Botoes(4) writes the change log.
            Codigo_Pesquisado = CLng(lbl_ID.Text)
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
            Controla_Botoes(4)
            ' Case 4 re-enables Edit for users with X_ALTERAR, so the FormClosing handler sees no
            ' pending edit for them and does not prompt again.
            Me.Close()

        Catch EX As Exception
            ' State 1 is adStateOpen. Pending field changes are discarded only when the recordset
            ' is positioned on a record.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Type_Cast runs first so the controls are in a known state. Null, non-numeric and non-date
    ''' values are then skipped, which leaves those controls as Type_Cast left them.
    ''' </summary>
    Private Sub Localizar()
        Try
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            With Tb_DadosAdicionais
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                Dim X_SQL As String = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(X_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The requested ID is consumed here and reset to 0, so every caller must set
                ' Codigo_Pesquisado again before the next call.
                Codigo_Pesquisado = 0
                X_SQL = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_ALTURA_ITEM").Value) Then txt_NrAltura_Minima.Text = .Fields("NR_ALTURA_ITEM").Value
                    If IsNumeric(.Fields("NR_LARGURA_ITEM").Value) Then txt_NrLargura_Minima.Text = .Fields("NR_LARGURA_ITEM").Value

                    '------------------------------
                    '* DATAS                     *
                    '------------------------------
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If Not IsDBNull(.Fields("DS_COMANDO").Value) Then txt_Comando.Text = .Fields("DS_COMANDO").Value
                    If Not IsDBNull(.Fields("DS_MODELO").Value) Then txt_Modelo.Text = .Fields("DS_MODELO").Value

                    '------------------------------
                    '* RELACIONAMENTOS            *
                    '------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                Else
                    ' A missing row closes the form. Loading_Fim runs first because the normal
                    ' path that ends the loading display is skipped.
                    MsgBox("Nenhum Registro Localizado!", vbExclamation, My.Application.Info.Title)
                    Loading_Fim(False)
                    Me.Close()
                    Exit Sub
                End If

            End With

            Loading_Fim(False)
            ' The header labels, including lbl_ID, are copied again from the parent form. The form
            ' then enters edit mode through Controla_Botoes(3), which takes the "before" snapshot
            ' when none exists.
            Carrega_Dados_Cabecalho()
            Controla_Botoes(3)
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the parent order-item form's default instance. lbl_ID gets the row key used by Load,
    ''' Cancelar and Gravar, and lbl_Cod gets the product code used by Excluir and the history
    ''' button.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            lbl_ID.Text = frm_Pedidos_Itens.lbl_ID.Text
            lbl_Cod.Text = frm_Pedidos_Itens.txt_Produto.Text
            lbl_Item.Text = frm_Pedidos_Itens.ed_Item.Text
            lbl_Produto.Text = frm_Pedidos_Itens.lbl_Produto.Text

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '************************************************************************************
    '************* DEFINIÇÃO DF EVENTOS *************************************************
    '************************************************************************************

    Private Sub frm_Pedidos_Itens_Dados_Adicionais_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closes and releases both recordsets before Libera_Form handles the form itself.
        Try
            If Tb_DadosAdicionais.State = ObjectStateEnum.adStateOpen Then Tb_DadosAdicionais.Close()
            Tb_DadosAdicionais = Nothing
            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pedidos_Itens_Dados_Adicionais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut acts only when Shift is not held, and it exits at once, so one key
            ' press triggers one action. The Cd_ key codes are shared across the program.
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the height box before the cancel, so the box that was being
                ' edited runs its Validating handler first.
                If txt_NrAltura_Minima.Enabled = True Then txt_NrAltura_Minima.Focus()
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_NrAltura_Minima.Enabled = True Then txt_NrAltura_Minima.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows the structure information for the table and the view this form reads.
                Informacao_Tabelas(Me, "TBL_PEDIDOS_ITENS", "SEL_PEDIDOS_ITENS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pedidos_Itens_Dados_Adicionais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar handler here sends its shortcut key instead of calling the action directly, so
    ''' a click and a key press take the same path through KeyDown and its permission checks.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Permissions must load before anything calls Controla_Botoes, and the
    ''' recordset needs its connection and client cursor before Localizar opens it. The header must
    ''' be copied before lbl_ID is converted, and a non-numeric ID makes CLng throw into the catch
    ''' below.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Dados_Adicionais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)
            With Tb_DadosAdicionais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Carrega_Dados_Cabecalho()
            Codigo_Pesquisado = CLng(lbl_ID.Text)
            Localizar()
            ' These flags are read after the first Localizar, so the required-field rules apply
            ' only from this point on.
            X_UtilizaComando = Busca_Campo_Tabela("frm_Pedidos_Itens_Dados_Adicionais_Load", "frm_Pedidos_Itens_Dados_Adicionais", "X_USA_COMANDO_PEDIDO_WEB", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA =" & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            X_UtilizaModelo = Busca_Campo_Tabela("frm_Pedidos_Itens_Dados_Adicionais_Load", "frm_Pedidos_Itens_Dados_Adicionais", "X_USA_MODELO_PEDIDO_WEB", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA =" & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pedidos_Itens_Dados_Adicionais_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users who may alter data get the save prompt and the error-icon check, and
            ' everyone else closes without either.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                frm_Principal.ErrorProvider.Clear()
                ' A disabled Edit button means unsaved changes are on screen. Yes saves, No
                ' discards, and Cancel keeps the form open.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the whole MDI parent is closing and the user chose No, the form
                            ' is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' This runs after Yes and No alike, so a failed save that left an error icon can
                ' still hold the form open. Verifica_ErrorProvider decides from the shared error
                ' provider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The maximise is applied after the form is first shown, once loading is complete.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Dados_Adicionais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when a product code is present. The shared frm_Nome is set
        ' first so the log search knows which form to filter by.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NrAltura_Minima_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAltura_Minima.GotFocus
        ComFocus(Me, txt_NrAltura_Minima, "Altura Mínima.", 0)
    End Sub

    Private Sub txt_NrAltura_Minima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAltura_Minima.KeyPress
        ' NumerosD receives the typed character code and the current text and returns the
        ' character to keep, which restricts the box to numeric input.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAltura_Minima_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAltura_Minima.LostFocus
        SemFocus(Me, txt_NrAltura_Minima, 1)
    End Sub

    Private Sub txt_NrAltura_Minima_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrAltura_Minima.Validating
        Try
            ' When the box holds the same text as the shared txt_DescCampo value, the call to
            ' Formata_Campos is skipped.
            If txt_NrAltura_Minima.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub txt_NrLargura_Minima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Minima.GotFocus
        ComFocus(Me, txt_NrLargura_Minima, "Largura Mínima.", 0)
    End Sub

    Private Sub txt_NrLargura_Minima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLargura_Minima.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrLargura_Minima_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Minima.LostFocus
        SemFocus(Me, txt_NrLargura_Minima, 1)
    End Sub

    Private Sub txt_NrLargura_Minima_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura_Minima.Validating
        Try
            ' The same guard as in the height box, and Formata_Campos again reformats both boxes.
            If txt_NrLargura_Minima.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Comando_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comando.GotFocus
        ComFocus(Me, txt_Comando, "Comando.", 0)
    End Sub
    Private Sub txt_Comando_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Comando.LostFocus
        SemFocus(Me, txt_Comando, 1)
    End Sub

    Private Sub txt_Modelo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo.GotFocus
        ComFocus(Me, txt_Modelo, "Modelo.", 0)
    End Sub
    Private Sub txt_Modelo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo.LostFocus
        SemFocus(Me, txt_Modelo, 1)
    End Sub
    Private Sub txt_Comando_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Comando.Validating
        Try
            ' Only sets or clears the error icon. Focus can still leave the box, and Gravar
            ' repeats the check before writing.
            If X_UtilizaComando = True Then
                If Trim(txt_Comando.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Comando, "O Comando é obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Comando, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modelo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Modelo.Validating
        Try
            If X_UtilizaModelo = True Then
                If Trim(txt_Modelo.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "O Modelo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Leaving the model box while an edit is unsaved offers to save at once, so this box
            ' acts as the last step of data entry. Gravar is skipped when the user declines.
            If btn_Editar.Enabled = False Then 'Estiver em modo de inclusão ou modo de edição dos dados
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                End If
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
