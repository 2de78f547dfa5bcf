' Drives the toolbar and field state of a production-entry correction form from the user's
' permission recordset and the form's current mode. The permission query fills the shared
' TbPermissoes recordset. Controla_Botoes reads that recordset on every call, so the lookup must
' run before any mode change. Alterar, Cancelar and Excluir are guarded entry points that reach
' the next state through Controla_Botoes, Localizar or Novo. Completing a transaction snapshots
' the screen data and passes the old and new snapshots to Grava_Vetor_Dados_Tela. Each procedure
' catches its own exceptions and hands them to Trata_Erros instead of rethrowing.
Imports ADODB
Partial Public Class frm_Correcao_Apontamentos_Producao
    Inherits System.Windows.Forms.Form

    'Declaração de Variaveis de Controle do Formulario

#Region " PROCEDIMENTOS "


    ''' <summary>
    ''' Loads this form's permission row for the logged-in user into TbPermissoes and marks the
    ''' window title as read-only when the include, delete and alter flags are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            Dim Qr_Permissao As String

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking database call.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = 3 'CursorLocationEnum.adUseClient

                ' The filter uses Me.Name and Codigo_Usuario, so the same view serves every form,
                ' and each user gets one row per form.
                Qr_Permissao = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Qr_Permissao)

                Qr_Permissao = String.Empty

                ' If the query returns no row, reading Fields with no current record raises an ADO
                ' error. The Catch then reports it and the title stays unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Reads the quantity decimal-place setting for the current company and branch into
    ''' Numero_Casas_Decimais_Quantidade. Only that one of the five selected columns is used here.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            Dim TbConFiliais As New ADODB.Recordset
            Dim Qr_Sql As String = ""

            With TbConFiliais

                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount; a server-side forward-only cursor
                ' would report -1 and fail the test below.
                .CursorLocation = 3 'CursorLocationEnum.adUseClient

                Qr_Sql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConFiliais, Qr_Sql)
                Qr_Sql = String.Empty

                If .RecordCount > 0 Then

                    ' If the row exists but the value is not numeric, for example Null, the
                    ' variable keeps whatever value it already had.
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                Else
                    ' The default of 2 applies only when the branch has no configuration row at
                    ' all.
                    Numero_Casas_Decimais_Quantidade = 2
                End If

                ' Closing and releasing the local recordset frees it right away, since nothing
                ' else holds it.
                Call .Close()
                TbConFiliais = Nothing

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Assigns toolbar icons from the main form's shared ImageList by fixed index. An index outside
    ''' the list raises an error, the Catch reports it, and the buttons after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96) ' HISTÓRICO DE ALTERAÇÕES

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode code. Comando 2 matches no Case, so it only updates
    ''' the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            'Comandos
            ' 1 - Preparar Para Criar Novo Registro
            ' 2 - Desfaz Edição(Ou Btn Cancelar)
            ' 3 - Preparar Para Alterar Registro
            ' 4 - Transação Concluída 

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' The read-only check comes first and overrides every Comando, so a user with no
            ' rights always ends with fields disabled and the edit buttons off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 'Novo / Incluir

                        ' 1 - Preparar Para Criar Novo Registro

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)   'Habilita Campos para inserção

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the Length > 1 test in
                        ' mode 4 skip the history write the first time a new record completes.
                        ' After that, Anterior holds the saved data for the next comparison.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        Me.txt_Codigo.Text = ""

                        ' All three dates start from the server's date rather than the workstation
                        ' clock.
                        Me.txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        Me.txt_DtInicial.Text = Busca_DataHora_Servidor(1)
                        Me.txt_DtFinal.Text = Busca_DataHora_Servidor(1)
                        Me.txt_Empresa.Text = Codigo_Empresa
                        lab_Empresa.Text = Ds_Empresa_Logada
                        Me.txt_Filial.Text = Codigo_Filial
                        lab_Filial.Text = Ds_Filial_Logada

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        System.Windows.Forms.Application.DoEvents()
                        frm_Principal.st_Status.Text = "Validando Status."
                        System.Windows.Forms.Application.DoEvents()

                        Call Formata_Campos()

                        Call frm_Principal.ErrorProvider.Clear()

                    ' When X_ALTERAR is False, this case changes nothing and the buttons keep
                    ' their previous state.
                    Case 3 'Editar

                        '3 - Preparar Para Alterar Registro

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)   'Habilita Campos para inserção

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                            ' Clearing the flag here means only edits made during this session
                            ' count as changes.
                            X_Alterou_Valores = False

                        End If

                    Case 4 'Transação Concluída 

                        Call Habilita_Campo(2, Me)   'Desabilita Campos, não permite digitação

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        Call frm_Principal.ErrorProvider.Clear()   'Remove os erros do EP

                        ' Takes a snapshot of the screen after the transaction. For example, after
                        ' a record was loaded or saved before, Anterior holds more than one
                        ' element and the pair is written under the table name and lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CORRECAO_APONTAMENTOS_PRODUCAO", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next completed
                        ' transaction.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the loaded record into edit mode. The disabled-button check makes the call do
    ''' nothing when editing is not allowed or already active.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            ' 3 - Preparar Para Alterar Registro

            If Me.txt_DtInicial.Enabled Then
                ' Focus is set only if Habilita_Campo left the field enabled, because Focus on a
                ' disabled control has no effect.
                Me.txt_DtInicial.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A numeric lbl_Cod means the record exists in the database, so it is reloaded through
    ''' Localizar via Codigo_Pesquisado, discarding the edits. Otherwise the fields are cleared and
    ''' a fresh new-record state is prepared.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)   'Limpa Campos
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the saved correction or abandons an unsaved one, then prepares a new record with
    ''' Novo(2). The disabled-button check keeps callers from deleting without permission or outside
    ''' an edit state.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão  da Correção de Apontamentos Produção : " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The insumos rows for this CD_CORRECAO are removed before the header row with the
                ' same code.
                Deleta_RegTabela("DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO_INSUMOS", "CD_CORRECAO", lbl_Cod.Text)
                Deleta_RegTabela("DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO", "CD_CORRECAO", lbl_Cod.Text)

            Else

                ' When lbl_Cod is not numeric, nothing was saved, so the confirmation only
                ' abandons the entry and no database call follows.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            ' Both branches end here, so after a delete or an abandoned entry the form is always
            ' reset through Novo(2).
            Call Novo(2)

            If Me.txt_DtInicial.Enabled Then
                Me.txt_DtInicial.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region

End Class
