' Loads, edits, prints, deletes and saves a financial projection record on this form, and switches
' its buttons and fields between read-only and editing states. The TbPermissoes row for this form
' and user is read by Controla_Botoes and Relatorio, so it must be open before either runs.
' lbl_Cod.Text holds the saved record's code, and a non-numeric value there means the record is
' not saved yet; Relatorio, Cancelar, Excluir and Gravar each choose their path from it. Gravar
' writes through the TbProjecao recordset and then reloads the screen through Localizar.
' Controla_Botoes(4) then compares screen snapshots to log what changed.
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plain wrapper over _usuarioAutorizacao with no checks on the value assigned.
    ''' </summary>
    Public Property UsuarioAutorizacao() As Integer
        Get
            Return _usuarioAutorizacao
        End Get
        Set(ByVal value As Integer)
            _usuarioAutorizacao = value
        End Set
    End Property

    ''' <summary>
    ''' Opens TbPermissoes for this form and the logged-in user and marks the caption read-only when
    ''' the first matching row grants none of include, delete or alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Dim vStrSQL As String
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            'Permissao de Usuários
            With TbPermissoes
                .ActiveConnection = CnBanco
                ' A client-side cursor keeps the fetched permission row in local memory for the
                ' later field reads in Controla_Botoes and Relatorio.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The filter matches DS_NOMEFORM against the form's runtime Name, so renaming the form
            ' changes which permission row is found.
            vStrSQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, vStrSQL)
            vStrSQL = String.Empty
            ' Read-only only when all three flags are False; one True flag is enough to skip the
            ' caption suffix.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Somente Leitura
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed index from the main form's shared image list; an index
    ''' outside the list raises an error, and the Catch skips every assignment after it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
            Me.btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            Me.btn_Autorizar.Image = frm_Principal.img_Menus.Images.Item(79)
            Me.btn_Reprovar.Image = frm_Principal.img_Menus.Images.Item(81)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            Me.btn_Gerar_Contas_APagar.Image = frm_Principal.img_Menus.Images.Item(131)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the state: 1 prepares a new record, 3 enters editing, 4 returns to browsing
    ''' after save, cancel or delete, and any other value only ends with the status field disabled
    ''' and "Pronto." shown.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' A user with no include, delete or alter permission gets the same locked state
            ' whatever Comando is passed.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Somente Leitura
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' Without include permission the fields stay locked, but New and Edit are
                        ' still disabled and Cancel enabled, so the user can only back out.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ' Resetting both snapshots to one-element arrays means Case 4 skips the
                        ' change log on the first save of a new record, because it logs only when
                        ' the previous snapshot is longer than one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ' The filial defaults to the session's Codigo_Filial, and its Validating
                        ' handler is called directly so dependent data loads as if the user had
                        ' left the field.
                        Me.txt_Filial.Text = Codigo_Filial
                        Call txt_Filial_Validating(Me, New CancelEventArgs)
                        Call Formata_Campos()
                        ' The launch date comes from the server clock, not the workstation,
                        ' through Busca_DataHora_Servidor(1).
                        Me.txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'Depois Alterar
                        ' Without alter permission Case 3 changes nothing, and the buttons keep
                        ' their previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                            ' Clearing the flag makes change tracking start from the moment
                            ' editing begins.
                            X_Alterou_Valores = False
                        End If
                    Case 4 'Gravar, cancelar ou Excluir
                        Call Habilita_Campo(2, Me)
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
                        frm_Principal.ErrorProvider.Clear()
                        ' INICIO - LOG DE ALTERAÇÃO
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_PROJECOES", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        ' FIM - LOG DE ALTERAÇÃO
                    Case Else
                        'Não Faz Nada
                End Select
            End If
            ' The status text box is disabled on every path, even after Habilita_Campo(1) enabled
            ' the other fields.
            Me.txt_DsStatus.Enabled = False
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure a stored record exists before printing. An unsaved record is saved first, and the
    ''' report is abandoned if that still yields no numeric code, for example when validation fails
    ''' or Save is disabled.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then 'Não foi gravado Registro, então salva e carrega os dados
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then 'Não foi gravado
                    Exit Sub
                End If
            Else
                ' With alter permission and Edit disabled, the form is in new or edit mode
                ' (Controla_Botoes 1 or 3), so the user is offered a save first; answering No
                ' prints the data as last stored.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then 'Usuário tem Permissão de Alterar, NÃO está em modo de Alteração e Não está em Modo de Gravacao
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The shared selection formula limits the report to this record; a code of 57 gives
            ' "{SEL_FINANCEIRO_PROJECOES.CD_LANCAMENTO} = 57".
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_PROJECOES.CD_LANCAMENTO} = " & Me.lbl_Cod.Text
            Call Centra_Relatorio("rel_Financeiro_Projecoes.lay", "DADOS DA PROJEÇÃO FINANCEIRA.", "Relatório de Projeções Financeiras", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the Edit button is enabled, so menu or keyboard calls follow the same
    ''' permission state as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not Me.btn_Editar.Enabled Then Exit Sub
            Call Controla_Botoes(3)
            ' Focus moves only when the code box was enabled by Habilita_Campo.
            If Me.txt_Codigo.Enabled = True Then Me.txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database through Localizar, discarding unsaved edits; an
    ''' unsaved one is cleared and restarted as a blank new record with Controla_Botoes(1).
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless Delete is enabled. A stored record is confirmed, checked for a linked
    ''' payable and then deleted; an unsaved one only asks whether to cancel. Both paths end in
    ''' Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not Me.btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(Me.lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Projeção Financeira Nr. : " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Título a Pagar Vinculado."
                System.Windows.Forms.Application.DoEvents()
                Dim StrCodigoTitulo As String = ""
                ' Busca_Campo_Tabela returns the code of a payable title linked to this
                ' projection; a numeric result blocks deletion and is shown to the user.
                StrCodigoTitulo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO_PROJECAO = " & Me.lbl_Cod.Text, "", "")
                If IsNumeric(StrCodigoTitulo) Then
                    MsgBox("Impossível Excluir Projeção!" & vbNewLine & "Lançamento Atual está vinculada a um Título a Pagar." & vbNewLine & "Código do Lançamento a Pagar: " & StrCodigoTitulo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                System.Windows.Forms.Application.DoEvents()
                Call Loading_Inicia(False)
                ' Installment rows are deleted before the projection header row they belong to.
                Call Deleta_Dados("TBL_FINANCEIRO_PROJECOES_PARCELAS", "(CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_FINANCEIRO_PROJECOES", "(CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Call Novo(2)
            If Me.txt_Codigo.Enabled = True Then Me.txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates required fields through the shared ErrorProvider, then inserts a row when lbl_Cod
    ''' is non-numeric or updates the current TbProjecao row otherwise. Afterwards it reloads the
    ''' record so the screen shows the stored values.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim tbGravar As ADODB.Recordset
        Try
            If Not Me.btn_Salvar.Enabled Then Exit Sub
            Call Formata_Campos()
            ' The Tab keystroke moves focus off the current control so its pending validation can
            ' run before the checks below.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            If Not IsNumeric(Me.txt_Entidade.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(Me.txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(Me.txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Zero or negative amounts are flagged, for example 0,00 or -10.
            If CDbl(Me.txt_VlTitulo.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "O Valor Título deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Every check runs before this test, so all missing fields are marked at once and
            ' focus goes to the first one in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            tbGravar = TbProjecao
            ' State 0 means closed. The query on CD_LANCAMENTO = 0 opens an empty, pessimistically
            ' locked set used only to add a new row; an already open recordset is written at its
            ' current row.
            If tbGravar.State = 0 Then
                Dim vStrSql As String
                vStrSql = "SELECT * FROM DBO.TBL_FINANCEIRO_PROJECOES WHERE (CD_LANCAMENTO = 0)"
                tbGravar.Open(vStrSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                vStrSql = String.Empty
            End If
            ' Creator and origin are set only on insert, while CD_USUARIOAT is overwritten on
            ' every save.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                tbGravar.AddNew()
                tbGravar.Fields("CD_USUARIO").Value = Codigo_Usuario
                tbGravar.Fields("CD_ORIGEM_DADOS").Value = 0
            End If
            tbGravar.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            tbGravar.Fields("CD_ENTIDADE").Value = Me.txt_Entidade.Text
            tbGravar.Fields("CD_FORMA_PAGAMENTO").Value = Me.txt_FrPagto.Text
            tbGravar.Fields("CD_EMPRESA").Value = Codigo_Empresa
            tbGravar.Fields("CD_FILIAL").Value = Me.txt_Filial.Text
            tbGravar.Fields("DT_LANCAMENTO").Value = Me.txt_DtLancamento.Text
            tbGravar.Fields("DS_OBS").Value = Me.txt_OBS.Text
            tbGravar.Fields("DS_REFERENTE").Value = Me.txt_Referente.Text
            tbGravar.Fields("DS_ESPECIE").Value = Me.txt_Especie.Text
            tbGravar.Fields("VL_LANCAMENTO").Value = CDbl(Me.txt_VlTitulo.Text)
            ' The type code is the combo position plus one: the first item stores 1, and no
            ' selection (-1) stores 0.
            tbGravar.Fields("CD_TIPO").Value = Me.cmb_Tipo.SelectedIndex + 1
            ' Optional dates and codes are stored as NULL when the text is not a valid date or
            ' number.
            If IsDate(Me.txt_DtInicioContrato.Text) Then
                tbGravar.Fields("DT_INICIO_CONTRATO").Value = Me.txt_DtInicioContrato.Text
            Else
                tbGravar.Fields("DT_INICIO_CONTRATO").Value = DBNull.Value
            End If
            If IsDate(Me.txt_DtReajusteContrato.Text) Then
                tbGravar.Fields("DT_REAJUSTE_CONTRATO").Value = Me.txt_DtReajusteContrato.Text
            Else
                tbGravar.Fields("DT_REAJUSTE_CONTRATO").Value = DBNull.Value
            End If
            If IsNumeric(Me.txt_Vendedor.Text) Then
                tbGravar.Fields("CD_VENDEDOR").Value = Me.txt_Vendedor.Text
            Else
                tbGravar.Fields("CD_VENDEDOR").Value = DBNull.Value
            End If
            If IsNumeric(Me.txt_Carteira.Text) Then
                tbGravar.Fields("CD_CARTEIRA").Value = Me.txt_Carteira.Text
            Else
                tbGravar.Fields("CD_CARTEIRA").Value = DBNull.Value
            End If
            If IsNumeric(Me.txt_Departamento.Text) Then
                tbGravar.Fields("CD_DEPARTAMENTO").Value = Me.txt_Departamento.Text
            Else
                tbGravar.Fields("CD_DEPARTAMENTO").Value = DBNull.Value
            End If
            tbGravar.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            ' A blank status marks the row as status 1, and an existing status is left unchanged.
            If Me.txt_DsStatus.Text = "" Then
                tbGravar.Fields("CD_STATUS").Value = 1
            End If
            tbGravar.Update()
            ' Only the local reference is cleared; TbProjecao stays as it was.
            tbGravar = Nothing
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                ' A new row gets its generated key from Busca_Identity, and both code fields show
                ' it.
                Me.lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_PROJECOES")
                Me.txt_Codigo.Text = Me.lbl_Cod.Text
            End If
            Codigo_Pesquisado = Me.lbl_Cod.Text
            ' Localizar reloads the record through Codigo_Pesquisado, refreshing the screen with
            ' the stored values.
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 means open; pending field changes are cancelled only when the recordset is
            ' positioned on a record.
            If TbProjecao.State = 1 AndAlso Not TbProjecao.BOF AndAlso Not TbProjecao.EOF Then TbProjecao.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
