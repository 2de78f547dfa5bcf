' Windows Forms screen that creates, loads, edits, deletes and copies one allocation model at a
' time in TBL_CONTABIL_MODELO_RATEIO. Toolbar buttons only send the keystroke configured for their
' action, and the form's KeyDown handler turns those keys into calls, so shortcuts and clicks
' share one path. The TbMarca recordset holds the current record across Localizar, Gravar and
' Novo. TbPermissoes, filled once in Load, decides which buttons Controla_Botoes enables. A
' successful Localizar ends in Controla_Botoes(4), which snapshots the screen so field changes
' between successive loads can be logged. Copying runs plain SQL inside a transaction and gives
' each copied item 100 divided by the item count.
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Contabilidade
Public Class frm_Contabil_Modelo_Rateio
    ''' <summary>
    ''' Recordset for the model on screen. Localizar opens it on the view row, Gravar edits or
    ''' appends through it, and Novo(2) and FormClosed close it. Its connection is set once in Load
    ''' because the Open calls here pass no connection of their own.
    ''' </summary>
    Dim TbMarca As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load and read for X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR by Controla_Botoes, FormClosing and KeyDown. When all three are False the form
    ''' behaves as read-only.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Created in Load. CopiarRegistro reads the source model through it.
    ''' </summary>
    Private _repositorioContabilidade As ContabilidadeRepositorio
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(4) compares the snapshot of each load
    ''' with the one before it. An array left at one element by ReDim(0) marks that there was no
    ''' earlier load.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Used by RecalculaPercentual to fetch the item list of a model.
    ''' </summary>
    Private ReadOnly _servicoModeloRateio As New Mivorio.Empresarial.Negocios.Contabilidade.ModeloRateioServico

    ''' <summary>
    ''' Opens TbPermissoes on the permissions view for this form's name and the current user code.
    ''' It then appends a read-only suffix to the title when the insert, delete and alter flags are
    ''' all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            'Verifica Permissão do Usuário X Formulário Selecionado
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents repaints the status text before the following query blocks the UI thread;
            ' the same pattern recurs throughout the form.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            If ((TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False) And TbPermissoes!X_ALTERAR = False) Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by fixed index from the main form's shared menu image list, so reordering
    ''' that list changes these buttons' icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            'Ícones Menus
            With frm_Principal
                Me.bar_Menu.ImageList = .img_Menus

                Me.btn_Novo.Image = .img_Menus.Images.Item(0)
                Me.btn_Editar.Image = .img_Menus.Images.Item(1)
                Me.btn_Excluir.Image = .img_Menus.Images.Item(2)
                Me.btn_Pesquisar.Image = .img_Menus.Images.Item(3)
                Me.btn_Imprimir.Image = .img_Menus.Images.Item(4)
                Me.btn_Salvar.Image = .img_Menus.Images.Item(5)
                Me.btn_Cancelar.Image = .img_Menus.Images.Item(6)
                Me.btn_Ajuda.Image = .img_Menus.Images.Item(7)
                Me.btn_Informacao.Image = .img_Menus.Images.Item(8)
                Me.btn_Sair.Image = .img_Menus.Images.Item(9)
                Me.btnCopiar.Image = .img_Menus.Images.Item(31)
                Me.btn_Detalhamento.Image = .img_Menus.Images.Item(10)

                Me.btn_Historico_Alteracoes.Image = .img_Menus.Images.Item(96)
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field locking and button state for a mode: 1 for a new record, 3 for editing, 4 for a
    ''' record just loaded, and 2 does nothing. Permission flags override the mode. With no insert,
    ''' delete or alter right, every call leaves the fields locked and the new, save, edit and
    ''' delete buttons disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If ((TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False) And TbPermissoes!X_ALTERAR = False) Then
                Call Habilita_Campo(2, Me) 'Bloqueia todos os campos e desabilita somente os botões salvar, localizar, imprimir
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        'Novo() - Prepara Formulário para Novo Registro
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me) 'Desbloqueia todos os campos
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me) 'Bloqueia todos os campos
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element keeps the next Case 4 from
                        ' logging the loaded record against a blank form.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        ' The code box shows the next value Busca_MaxItem reports for CD_MODELO.
                        ' Gravar never writes that box; the saved code comes from Busca_Identity.
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_MODELO", "TBL_CONTABIL_MODELO_RATEIO")
                        ' Gravar stores SelectedIndex directly in X_ATIVO, so the combo's item
                        ' order must match the stored values.
                        Me.cmb_Ativo.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()
                    Case 2
                        'btn_Novo - Grava Registro
                    Case 3
                        'Alterar()
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me) 'Desbloqueia todos os campos
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        'Cancelar() - Cancela Alterações
                        Call Habilita_Campo(2, Me) 'Bloqueia todos os campos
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
                        frm_Principal.ErrorProvider.Clear()
                        ' Example: loading model 5 takes snapshot A, and nothing is logged because
                        ' the previous snapshot is empty. After an edit and save, Gravar calls
                        ' Localizar, which takes snapshot B, logs the differences between A and B
                        ' under lbl_Cod, and keeps B as the next baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_MODELO_RATEIO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
    End Sub

    ''' <summary>
    ''' Acts only when the edit button is enabled, which Controla_Botoes(4) allows only with alter
    ''' rights, so the shortcut key follows the same permission as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If Me.txt_Modelo_Rateio.Enabled = True Then txt_Modelo_Rateio.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record (numeric lbl_Cod) is reloaded from the database through
    ''' Localizar; an unsaved one is reset to a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded model after a confirmation whose default answer is No. For a record never
    ''' saved, it only asks whether to abandon it. Both paths end in Novo(2), which closes TbMarca
    ''' so the next save starts from a freshly opened recordset.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão do Modelo de Rateio : " & Me.txt_Modelo_Rateio.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONTABIL_MODELO_RATEIO", "(CD_MODELO = " & Me.lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            'Exclui o Registro da Tela
            Call Novo(2)
            If Me.txt_Modelo_Rateio.Enabled = True Then txt_Modelo_Rateio.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Writes the form into TBL_CONTABIL_MODELO_RATEIO through TbMarca. It then reloads the row
    ''' with Localizar so the dates, logins and button state shown come from the database. Comando
    ''' is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim SQL As String = ""

        Try
            If Me.btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab is processed by the DoEvents below. Moving focus off the current
            ' field runs its Validating handler, so the error provider is up to date before the
            ' check.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            ' A blank name only sets the error mark; the Verifica_ErrorProvider check below is
            ' what stops the save.
            If Trim(txt_Modelo_Rateio.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo_Rateio, "Nome do Modelo de Rateio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Verifica se Existe Alguma Inconsistencia Com Campos e Aborta a Gravacao
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False) 'Inicia o Indicador de Progresso

            With TbMarca
                ' State 0 means closed, as on a first save or after Novo(2). The table is then
                ' opened with the CD_MODELO = 0 filter so AddNew has its columns. When a record
                ' was loaded, the recordset is still positioned on that row and the assignments
                ' below overwrite it.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_CONTABIL_MODELO_RATEIO WHERE (CD_MODELO = 0)"
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' A non-numeric lbl_Cod marks a record not yet saved. Only then is a row appended
                ' and the creating user recorded.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                'Atualiza os dados na tabela
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_MODELO").Value = txt_Modelo_Rateio.Text
                ' The timestamp comes from Busca_DataHora_Servidor rather than from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For a new row the generated key is read back so Localizar can reload it.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CONTABIL_MODELO_RATEIO")
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Pending changes are cancelled only when the recordset is open and on a row, so a
            ' failed Update does not leave an edited buffer behind.
            If TbMarca.State = 1 AndAlso Not TbMarca.BOF AndAlso Not TbMarca.EOF Then TbMarca.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the model whose code is in the shared Codigo_Pesquisado, which Gravar, Cancelar,
    ''' CopiarRegistro, the code box, Shown and the search path set. Does nothing when it holds no
    ''' value.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False) 'Inicia o Indicador de Progresso

            With TbMarca
                Dim SQL As String = ""

                ' Closing first lets the same recordset be reopened on another record. The view
                ' also supplies DS_LOGIN and DS_LOGINAT for the user labels.
                If .State = 1 Then .Close()
                SQL = "SELECT * FROM DBO.SEL_CONTABIL_MODELO_RATEIO WHERE (CD_MODELO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared right after use, so a later call with no new code exits at the first
                ' check.
                Codigo_Pesquisado = Nothing
                SQL = String.Empty

                If IsNumeric(.Fields("CD_MODELO").Value) Then lbl_Cod.Text = .Fields("CD_MODELO").Value
                If IsNumeric(.Fields("CD_MODELO").Value) Then txt_Codigo.Text = CStr(.Fields("CD_MODELO").Value)
                If IsDBNull(.Fields("DS_MODELO").Value) = False Then txt_Modelo_Rateio.Text = .Fields("DS_MODELO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()


                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With
            Call Loading_Fim(False)

            ' Stores the focused control's text as the "unchanged" value the Validating handlers
            ' compare against, so leaving a field without editing it skips validation.
            If Me.ActiveControl Is Nothing = False Then txt_DescCampo = Me.ActiveControl.Text
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new record. Comando 0, used by Load, the New key and an unknown
    ''' typed code, first offers to save a record still in progress, which a disabled edit button
    ''' indicates. Comando 2, used after Excluir, closes TbMarca instead.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        'ATENÇÃO: Sub chamada ao entrar no formulário na LOAD, quando o comando for igual a "0", nunca descarregar o conjunto da memória

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                'É chamado ao salvar um registro qdo enviado o comando=0
                If btn_Novo.Enabled = False Then Exit Sub
                'Descarrega o Conjunto da Memória
                If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If
            'Libera o Conjunto da Memória
            If Comando = 2 AndAlso TbMarca.State = 1 Then TbMarca.Close()

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Duplicates the loaded model and its items in one transaction. It inserts a header with the
    ''' same description and active flag, reads the new identity, then inserts every item of the
    ''' source model with the new model code and a recalculated percentage. On success the copy is
    ''' loaded; any exception rolls back through Transacao_Cancelar.
    ''' </summary>
    Private Sub CopiarRegistro()

        Try
            If (Not IsNumeric(lbl_Cod.Text)) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If (MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo) Then
                Exit Sub
            End If

            'IMPLEMENTADO NESSA FUNÇÃO ANTIGA DEVIDO AO PRAZO REDUZIDO PARA A CRIAÇÃO

            Dim registro = _repositorioContabilidade.ObterModeloRateioPorCodigo(Me.txt_Codigo.Text)

            If (Not Transacao_Iniciar(Me)) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            System.Windows.Forms.Application.DoEvents()

            ' Both dates are today's local date formatted as yyyyMMdd and cast to DATE. Quotes in
            ' the description are doubled so the value stays inside the SQL string literal.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CONTABIL_MODELO_RATEIO (DS_MODELO                   , CD_USUARIO                    , CD_USUARIOAT                  ,  DT_CADASTRO                                         , DT_ATUALIZACAO                                       , X_ATIVO)" &
                                       String.Format("VALUES ('{0}', {1}, {2}, CAST('{3}' AS DATE), CAST('{4}' AS DATE), {5})",
                                                     Replace(registro.Descricao, "'", "''"), Codigo_Usuario, Codigo_Usuario, DateTime.Now.ToString("yyyyMMdd"), DateTime.Now.ToString("yyyyMMdd"),
                                                     registro.Ativo
                                                    ))

            ' The new code in Codigo_Pesquisado serves both the item insert below and the final
            ' Localizar, which opens the copy.
            Variaveis.Codigo_Pesquisado = Busca_Identity("TBL_CONTABIL_MODELO_RATEIO")

            ' Counted on the source model. An exception here reaches the Catch and rolls back the
            ' header insert.
            Dim novoPercentual = RecalculaPercentual(Me.txt_Codigo.Text)

            ' Every copied item receives the same percentage instead of its original one. Commas
            ' are replaced by points so SQL reads the number as a decimal when the current culture
            ' writes a comma separator.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CONTABIL_MODELO_RATEIO_ITENS(CD_MODELO         , CD_ITEM, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL, CD_EMPRESA, NR_PERCENTUAL, CD_VEICULO, CD_OBRA, CD_COLABORADOR)" &
                    String.Format("SELECT    {0}, CD_ITEM, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL, CD_EMPRESA, {1} , CD_VEICULO, CD_OBRA, CD_COLABORADOR FROM SEL_CONTABIL_MODELO_RATEIO_ITENS WHERE CD_MODELO = {2}",
                     Variaveis.Codigo_Pesquisado, novoPercentual.ToString().Replace(",", "."), Me.txt_Codigo.Text
                    ))

            ' If the commit fails, the method exits without the success message or the reload.
            If (Not Transacao_Finalizar(Me)) Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Transacao_Cancelar(Me)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Splits 100 evenly over a model's items: 4 items give 25, and 3 give 100/3 as a Double, which
    ''' CDec rounds to 33.3333333333333. With no items the division yields infinity and CDec throws
    ''' OverflowException.
    ''' </summary>
    Private Function RecalculaPercentual(codigoModelo As Integer)
        Dim quantidadeItens As List(Of Mivorio.Empresarial.BD.Tabelas.Contabilidade.ModeloRateioItens) = _servicoModeloRateio.BuscarQuantidadeItensModeloRateio(codigoModelo)

        Return CDec(100 / quantidadeItens.Count)
    End Function

#Region "Botões"
    ''' <summary>
    ''' Closes each recordset that is open (State 1) and drops the references before Libera_Form.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '-------------------------------------------------------------
        'Descarrega Conjunto na Memória e Libera Formulário
        '-------------------------------------------------------------
        Try
            If TbMarca.State = 1 Then TbMarca.Close()
            TbMarca = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with alter rights are prompted. A disabled edit button means a new or edited
    ''' record is pending. The prompt defaults to Cancel, which keeps the form open; Yes saves and
    ''' No discards.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Salva Registros Caso Usuário não Tenha Clickado Gravar no Botao
        Try
            'Verifica Permissao de Acesso ao Formulario
            If TbPermissoes!X_Alterar = True Then

                'Verificar se Existe Algum Registro não Salvo
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose() 'Obriga a Tela Fechar ao Fechar a Aplicação

                    End Select

                End If

                'Bloqueia Fechamento da Tela caso exista Alguma Inconsistencia nos Campos
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: the toolbar buttons send these keys, so each action runs the same
    ''' whether chosen by shortcut or click. Presses with Shift held are ignored.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Comando para Chamar Comandos da Tela pelo Teclado
        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If Me.txt_Modelo_Rateio.Enabled = True Then txt_Modelo_Rateio.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before opening the search screen with a record pending, offers to save it when
                ' Verifica_Localizar returns True for the current code.
                If TbPermissoes!X_ALTERAR = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTABIL_MODELO_RATEIO", "CD_MODELO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Remaining field errors block the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Modelo_Rateio", False)
                ' Loads the code left in Codigo_Pesquisado, if any; otherwise Localizar returns at
                ' once.
                Call Localizar()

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
                If Me.txt_Modelo_Rateio.Enabled = True Then txt_Modelo_Rateio.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_MODELO_RATEIO", "SEL_CONTABIL_MODELO_RATEIO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Contabil_Modelo_Rateio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'Simula Tecla Tab ao Apertar Enter
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. TbPermissoes must be filled before Novo(0) reaches Controla_Botoes, and
    ''' TbMarca needs its connection before Gravar or Localizar open it.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            _repositorioContabilidade = New ContabilidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

            Call Get_Permissao_Usuario(TbPermissoes, Me) 'Recordset de Seguranca e Permissoes de Acesso
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me) 'Inicializando o TextBox personalizado para Foco

            'Libera os Recordset
            With TbMarca
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows the hint text for the name field while it has focus.
    ''' </summary>
    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo_Rateio.GotFocus
        Call ComFocus(Me, txt_Modelo_Rateio, "Nome do Tipo de Atendimento.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo_Rateio.LostFocus
        Call SemFocus(Me, txt_Modelo_Rateio, 1)
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Modelo_Rateio.KeyPress
        'Converte somente Letras
        e.KeyChar = Letras(e.KeyChar)

    End Sub

    ''' <summary>
    ''' Sets or clears the required-name mark, but only when the text changed since the field was
    ''' entered.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Modelo_Rateio.Validating
        Try
            'Não Valida Campo Caso Tenha Sido Pressionado Algum Botão no Formulário (Cancelar/Sair)
            If txt_Modelo_Rateio.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Modelo_Rateio.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo_Rateio, "O Nome do Modelo de Rateio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo_Rateio, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Botões"
    ''' <summary>
    ''' Each toolbar button only sends its configured shortcut key; the form's KeyDown handler
    ''' performs the action.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            'Código para Habilitar seleção de Dados Após a Rolagem dos Dados nas Telas de Pesquisa
            Variaveis.frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub txt_Marca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Modelo_Rateio.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opened this form with frm_Nome set to CHAMOU_CADASTRO and a positive
    ''' code in Codigo_Pesquisado, that model is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-log screen only for a saved record, with frm_Nome set to this form's name
    ''' first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    ''' <summary>
    ''' Numeros filters each key by its character code, keeping the code box numeric.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Typing an existing code loads that model. An unknown code shows a message, clears the box
    ''' and starts a new record. Existence is checked with a separate recordset, so TbMarca is left
    ''' alone until Localizar.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            'Não Valida Campo Caso Tenha Sido Pressionado Algum Botão no Formulário (Cancelar/Sair)
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            'Verifica se Formulario Está Ativo (Caso Seja Importação, O Usuário Não Está Visualizando, Logo o Form Não Está Ativo)
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                Dim _novoRecordset As New ADODB.Recordset
                Dim SQL As String


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                With _novoRecordset
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_MODELO FROM DBO.TBL_CONTABIL_MODELO_RATEIO WHERE (CD_MODELO = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _novoRecordset, SQL)
                    SQL = String.Empty

                    'Se o Codigo Foi Localizado serão Listados os Dados do Modelo
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_MODELO").Value
                        Call Localizar()

                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If Me.txt_Modelo_Rateio.Enabled = True Then txt_Modelo_Rateio.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    .Close()
                    _novoRecordset = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Handles btn_Modelo_Custos and opens the item detail screen, but only for a saved model.
    ''' </summary>
    Private Sub btn_Servicos_Autorizados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modelo_Custos.Click
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Contabil_Modelo_Rateio_Itens, 6)
        End If
    End Sub

    ''' <summary>
    ''' Copy has no shortcut key and is called directly from the button.
    ''' </summary>
    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        CopiarRegistro()
    End Sub
End Class
