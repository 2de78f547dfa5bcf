Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.UI
Imports Ninject

''' <summary>
''' The model code and name come from the frm_Contabil_Modelo_Rateio default instance each time
''' Carrega_Dados_Cabecalho runs, so the header always shows what that instance currently holds
''' rather than a value fixed when this form opened.
''' </summary>
Public Class frm_Contabil_Modelo_Rateio_Itens

    ''' <summary>
    ''' Recordset for the item being shown or edited. Localizar reopens it on a single CD_ID from
    ''' the SEL view, Gravar opens it on the table when it is closed, and Novo(2) and FormClosed
    ''' close it. Load gives it the connection and a client cursor before any of these run.
    ''' </summary>
    Dim TbServicos_Autorizados As New ADODB.Recordset
    ''' <summary>
    ''' Given its connection and client cursor in Load and closed in FormClosed.
    ''' </summary>
    Dim TbEntidades As New ADODB.Recordset

    ''' <summary>
    ''' Permission row for this form and the logged user, filled by Get_Permissao_Usuario in Load.
    ''' Controla_Botoes and FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so it must
    ''' be open and on a record before either of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to reselect after Carrega_Grid_Itens rebinds the grid; a double click sets it
    ''' and a delete lowers it by one. Atualiza_Item declares a local of the same name, which hides
    ''' this field inside that method.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for unit values, read by Carrega_Configuracoes_Filial. It becomes 2 only when
    ''' the filial row exists but the column is not numeric, and stays 0 when no row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    ''' <summary>
    ''' Snapshots of the screen values taken in Controla_Botoes(4). Mode 1 resets both to a single
    ''' element, and Mode 4 uses that length to tell a first snapshot, which only becomes the
    ''' baseline, from a later one, which is passed with the baseline to Grava_Vetor_Dados_Tela.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Financial configuration lookup, built in Load with the BancoContexto from the Ninject
    ''' kernel. Formata_Campos queries it on every pass, so it has to exist before the first
    ''' formatting; Load creates it before Carrega_Totais_Itens and Novo for that reason.
    ''' </summary>
    Private _servicoConfiguracoesFinanceiro As BuscaFinanceiroServico

    ''' <summary>
    ''' Service called with the model code after a delete when the user accepts equal percentages,
    ''' and after Gravar stores a row whose percentage was forced to the equal share.
    ''' </summary>
    Private ReadOnly _servicoModeloRateio As ModeloRateioServico = New ModeloRateioServico()

    ''' <summary>
    ''' Opens the permission row for this form's Name and Codigo_Usuario and appends SOMENTE LEITURA
    ''' to the title when include, delete and alter are all False. An empty result makes the field
    ''' reads throw, which ends in Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte


        Try

            ' DoEvents lets the status bar repaint before the blocking database work; the same
            ' pair precedes the queries throughout the form.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()


            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL_Permissao As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL_Permissao)

            SQL_Permissao = String.Empty

            '|---------------------------------------------|
            '| Cria o Permissionamento ao Rodapé do Menu...|
            '|---------------------------------------------|
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - " & "SOMENTE LEITURA"
            End If


        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Sets the toolbar icons by position in the shared frm_Principal.img_Menus list, so these
    ''' indices must follow that list's order. An index past the end of the list throws into
    ''' Trata_Erros, and the buttons after it keep no icon.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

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

            '|--------------------------------------------------------------------------|
            '| Carrega as imagens para os Botões da Tela...                             |
            '|--------------------------------------------------------------------------|
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets buttons and fields for a screen mode: 1 after Novo or after cancelling an unsaved row,
    ''' 3 when editing, 4 after a row is saved or located. Users without include, delete and alter
    ''' rights skip the mode switch and jump to label O with every editing button off. Every path,
    ''' including that jump, ends in the tail after O, which fills a missing company code and
    ''' reloads the header.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only users: the fields are set through Habilita_Campo(2) and all four editing
            ' buttons go off; the GoTo still runs the shared tail so the company and header are
            ' filled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo O

            End If

            ' Any Comando other than 1, 3 or 4 leaves the buttons as they are and only runs the
            ' tail.
            Select Case Comando

                Case 1 '| NOVO INCLUSÃO...

                    '|-------------------------------------------------------------------------------------------|
                    '| Verifica a Permissão do Usuário, se poderá ou não efetuar a Inclusão de Novos Registros |
                    '|-------------------------------------------------------------------------------------------|
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        ' With include rights the fields are switched with Habilita_Campo(1) and
                        ' Salvar and Excluir turn on; Excluir on a row without ID only asks
                        ' whether to abandon the entry.
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True

                    Else

                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    '| Limpa o Vetor na Inclusão do Novo Registro...
                    ReDim Vetor_Dados_Atual(0)
                    ' A length of 1 means no baseline, so the next Controla_Botoes(4) only records
                    ' the screen values and does not compare them.
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False     '| Botão Novo.
                    btn_Editar.Enabled = False   '| Botão Editar.
                    btn_Cancelar.Enabled = True  '| Botão Cancelar

                    '| Posiciona o cursor no 1º Campo após a inclusão do Novo Registro...
                    If txt_Centro_Custo.Enabled = True Then txt_Centro_Custo.Focus()

                    ' The percentage box is normalised to the configured decimals for the fresh
                    ' row, and ErrorProvider marks from the previous row are cleared so they do
                    ' not block the next save.
                    Call Formata_Campos()
                    frm_Principal.ErrorProvider.Clear()


                ' Edit mode: without alter rights nothing changes here, so the buttons keep the
                ' state the last Controla_Botoes(4) left them in.
                Case 3

                    '|-------------------------------------------------------------------------------------------|
                    '| Verifica a Permissão do Usuário, se poderá ou não efetuar Alterações de Registros         |
                    '|-------------------------------------------------------------------------------------------|
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        '|-------------------------------------------------------------------------------------------|
                        '| Verifica a Permissão do Usuário, se poderá ou não efetuar a Exclusão de Registros         |
                        '|-------------------------------------------------------------------------------------------|
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            ' Delete is offered only with both alter and delete rights, since this
                            ' check sits inside the alter branch.
                            btn_Excluir.Enabled = True

                        Else

                            btn_Excluir.Enabled = False
                        End If

                        btn_Cancelar.Enabled = True  '| Botão Cancelar												

                    End If


                Case 4 '| Salvar (GRAVAR OS CAMPOS)...

                    Call Habilita_Campo(2, Me)

                    '|-------------------------------------------------------------------------------------------|
                    '| Verifica a Permissão do Usuário, se poderá ou não efetuar a Inclusão de Novos Registros |
                    '|-------------------------------------------------------------------------------------------|
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        ' After a save the Novo button follows include rights and Editar follows
                        ' alter rights, so a user with only include rights can add rows but not
                        ' reopen one for editing.
                        btn_Novo.Enabled = True     '| Botão Novo.
                    Else
                        btn_Novo.Enabled = False     '| Botão Novo.
                    End If

                    btn_Salvar.Enabled = False

                    '|-------------------------------------------------------------------------------------------|
                    '| Verifica a Permissão do Usuário, se poderá ou não efetuar Alterações de Registros         |
                    '|-------------------------------------------------------------------------------------------|
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If

                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    ' Takes the current screen values. When a baseline exists (length above 1)
                    ' both arrays go to Grava_Vetor_Dados_Tela with the table name and lbl_ID, and
                    ' the current one becomes the baseline for the next save. Example: locating an
                    ' item takes the baseline, editing and saving then passes old and new values.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_MODELO_RATEIO_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

' Shared tail for every mode. When the company box is not numeric it gets the session
' Codigo_Empresa, and the Validating handler is called directly with a throwaway CancelEventArgs
' only to fill lbl_Empresa; its Cancel flag is ignored.
O:

            '| Verifica se existe Código Para a Empresa. Se não houver(não for Numérico) irá carregar o Padrão...

            If Not IsNumeric(txt_Empresa.Text) Then
                txt_Empresa.Text = Codigo_Empresa
                Dim k As New ComponentModel.CancelEventArgs
                Call txt_Empresa_Validating(Me, k)
            End If

            ' Refreshes the model code and name from the parent form on every mode change, so
            ' ed_ModeloRateio holds the model before Gravar, Excluir or the grid query read it.
            Carrega_Dados_Cabecalho()
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Relatorio()

    End Sub
    ''' <summary>
    ''' Edit entry point. The btn_Editar.Enabled check makes the keyboard shortcut obey the same
    ''' state as the button, which Controla_Botoes(4) enables only for users with alter rights.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            '| Posiciona o Cursor após evento de ALTERAR...
            If txt_Centro_Custo.Enabled = True Then txt_Centro_Custo.Focus()
            st_Status.Text = "Pronto."
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards pending edits. A row with a numeric ID is reloaded from the database through
    ''' Localizar, so typed changes are replaced by stored values; a row never saved is reset and
    ''' put back in include mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            '| Verifica o Comando para focou na localização ou Inclusao de Novos registros
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shown item or abandons an unsaved one. A saved row is removed only after
    ''' confirmation, matched by model code and item number rather than by CD_ID; then the equal
    ''' split is optionally recalculated, remaining items are renumbered, the grid is reloaded and
    ''' Novo(2) starts a fresh row and closes the item recordset.
    ''' </summary>
    Private Sub Excluir()
        Try

            ' Same enabled-button guard as the other actions, so the shortcut cannot delete while
            ' the button is off.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
                ' row.
                If MsgBox("Confirma Exclusão do Modelo de Rateio Item : " & ed_Item.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Val turns non-numeric text into 0, so a blank model or item box matches rows
                ' with code 0 instead of raising an error.
                Call Deleta_Dados("TBL_CONTABIL_MODELO_RATEIO_ITENS",
                                    "(CD_MODELO = " & Val(ed_ModeloRateio.Text) & ") " &
                                    "AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Any answer other than No, here only Yes, calls the service for the model; the
                ' call comes after the delete has been executed.
                If MsgBox("DESEJA RECALCULAR O PERCENTUAL EM VALORES IGUAIS PARA TODOS OS ITENS?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> vbNo Then
                    _servicoModeloRateio.AtualizaPorcentagemItensModeloRateio(ed_ModeloRateio.Text)

                End If

                ' Moves the remembered grid row up by one so the reload reselects the row above
                ' the deleted one; from 0 it becomes -1, and Carrega_Grid_Itens then selects
                ' nothing.
                Linha_Atual = Linha_Atual - 1

                '| Atualiza Campo Item para Seqüência
                Call Atualiza_Item()

            Else

                ' Unsaved row: confirming only clears the screen; nothing is sent to the database.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Both branches reload the grid and start a fresh row; Novo(2) closes
            ' TbServicos_Autorizados so the next Gravar opens it again instead of writing through
            ' the removed row.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            '| Posiciona o Cursor após evento de EXCLUIR
            If txt_Centro_Custo.Enabled = True Then txt_Centro_Custo.Focus()
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the current item. Comando goes on to RecalculaPercentual, where 0 counts
    ''' one extra row for an insert; every call shown passes 0. Order: force the last field's
    ''' Validating, format, check required codes, check the company's percentage sum, stop if any
    ''' ErrorProvider mark is set, write through TbServicos_Autorizados, then reload the saved row
    ''' with Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' Set when the user accepts the equal split; it decides which percentage is written
            ' and whether the service recalculates the model after Update.
            Dim ForcaRecalculo = False
            ' Keyboard saves are ignored unless Controla_Botoes has enabled Salvar.
            If btn_Salvar.Enabled = False Then Exit Sub

            '| Força a saída do Campo Status...
            SendKeys.Send("{TAB}")

            '| Formata os Campos do Form antes de iniciar o processo de validação e gravação
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '|------------------------------------------------------------------------------
            '| Verifica se o Código(Empresa) está preenchido...
            '|------------------------------------------------------------------------------
            If Not IsNumeric(txt_Empresa.Text) Then
                ' A failed check only sets an ErrorProvider message; Verifica_ErrorProvider
                ' further down decides whether the save stops, so all problems are marked at once.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '|------------------------------------------------------------------------------
            '| Verifica se o Centro de Custo foi Informado...
            '|------------------------------------------------------------------------------
            If Not IsNumeric(txt_Centro_Custo.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '|------------------------------------------------------------------------------
            '| Soma o Percentual dos Itens ja gravados para a mesma empresa e conta mais o que esta sendo informado aqui
            '|------------------------------------------------------------------------------------------
            '| Verifica se o percentual não estoura os 100% e pergunta se quer recalcular ao atingir
            '| este valor, ou se deve permanecer como esta e acusar o erro 
            '---------------------------------------------------------------------------------------------------
            Dim Total As String = 0
            ' Sums stored percentages of grid rows of the same company, skipping the row whose
            ' CD_ID equals lbl_ID so an edited row is not counted twice; for a new row the
            ' comparison is against 0. Rows with a null percentage and rows of other companies are
            ' left out. Total is a String, so each step goes through CDbl. Example: company 1 rows
            ' at 40 and 30, new value 40 gives 40 + 30 + 40 = 110.
            For CT_Linha = 0 To dgv_Detalhamento.RowCount - 1
                If Not IsDBNull(dgv_Detalhamento.Rows(CT_Linha).Cells("NR_PERCENTUAL").Value) Then
                    If dgv_Detalhamento.Rows(CT_Linha).Cells("CD_EMPRESA").Value = txt_Empresa.Text And dgv_Detalhamento.Rows(CT_Linha).Cells("CD_ID").Value <> IIf(Trim(lbl_ID.Text) <> "", lbl_ID.Text, 0) Then
                        Total = CDbl(Total) + CDbl(dgv_Detalhamento.Rows(CT_Linha).Cells("NR_PERCENTUAL").Value)
                    End If
                End If
            Next

            '| Ao chegar na Posição para ser inserido o próximo item, deve ser somado os itens que ja existem
            '| com o Percentual atual para verificar se ultrapassarão os 100% 
            '------------------------------------------------------------------------------------------
            Total = CDbl(Total) + CDbl(txt_NrPercentual.Text)
            ' Above 100 the user chooses: Yes replaces this row's percentage with an equal share,
            ' No marks the percentage box so the save is refused below. A sum of exactly 100
            ' passes without a prompt.
            If Total > 100 Then

                If MsgBox("PERCENTUAL ULTRAPASSA 100%! DESEJA RECALCULAR O PERCENTUAL EM VALORES IGUAIS PARA TODOS OS ITENS?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> vbNo Then
                    ' RecalculaPercentual uses the grid's full row count, all companies included,
                    ' plus one for the insert: with 2 rows the stored value is 100 / 3 =
                    ' 33.333..., and the service recalculates the model once the row is written.
                    Total = RecalculaPercentual(dgv_Detalhamento.RowCount, Comando)
                    ForcaRecalculo = True

                Else
                    ' No adds a mark on txt_NrPercentual; txt_NrPercentual_Validating clears it
                    ' again once a positive value is typed.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrPercentual, "O Percentual dos Custos NÃO pode ultrapassar 100%.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '| Verifica se o ErrorProvider foi acionado após Validar os Campos
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Marks set above and marks left by field Validating handlers, such as an empty
                ' cost center, all block the save here; Seta_Foco_Erro then moves focus to a
                ' marked control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '| Inicia o Processo de Gravação
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbServicos_Autorizados

                ' Opened only when closed. After Localizar it is already open on the shown row, so
                ' the writes below update that row; otherwise it is opened on the table with a
                ' CD_ID = 0 filter, a dynamic cursor and pessimistic locking, and AddNew appends
                ' to it.
                If .State = ObjectStateEnum.adStateClosed Then

                    Dim SQL_TbServicos_Autorizados As String = "SELECT * FROM DBO.TBL_CONTABIL_MODELO_RATEIO_ITENS " &
                                                        "WHERE (CD_ID = 0)"

                    .Open(SQL_TbServicos_Autorizados, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL_TbServicos_Autorizados = String.Empty
                End If

                ' A non-numeric lbl_ID means the row was never saved: AddNew starts it, the
                ' creating user is stamped, and the item number comes from Busca_MaxItem on
                ' CD_ITEM filtered by this model.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_CONTABIL_MODELO_RATEIO_ITENS", "CD_MODELO = " & Val(ed_ModeloRateio.Text))

                End If
                ' These fields are written on both insert and edit; empty vehicle, work and
                ' collaborator boxes store DBNull, as does a non-numeric management account.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MODELO").Value = ed_ModeloRateio.Text
                .Fields("CD_VEICULO").Value = If(txtVeiculo.Text <> "", txtVeiculo.Text, DBNull.Value)
                .Fields("CD_OBRA").Value = If(txtObra.Text <> "", txtObra.Text, DBNull.Value)
                .Fields("CD_COLABORADOR").Value = If(txtColaborador.Text <> "", txtColaborador.Text, DBNull.Value)
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text

                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If
                If ForcaRecalculo Then
                    ' Percentages are stored with a dot as decimal separator. The forced share is
                    ' already text in Total; the typed value is parsed with CDbl and turned back
                    ' into text in the current culture before the swap, so under a comma culture
                    ' 12,5 becomes 12.5.
                    .Fields("NR_PERCENTUAL").Value = Total.Replace(",", ".")
                Else
                    .Fields("NR_PERCENTUAL").Value = Replace(CDbl(txt_NrPercentual.Text), ",", ".")
                End If

                ' The update time comes from the server through Busca_DataHora_Servidor rather
                ' than from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' A failure here goes to the Catch, which cancels the pending change when the
                ' recordset is open and on a record.
                .Update()

            End With
            ' Runs only after Update, so the row just saved already exists in the table when the
            ' service recalculates the model.
            If ForcaRecalculo Then _servicoModeloRateio.AtualizaPorcentagemItensModeloRateio(ed_ModeloRateio.Text)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            '------------------------------------------------------------------------------------------
            '| Ajusta o Campo Código para o último registro gerado
            '------------------------------------------------------------------------------------------
            If Not IsNumeric(lbl_ID.Text) Then

                ' Busca_Identity gives the identity just generated for the table, which becomes
                ' lbl_ID. Both branches then reload the row with Localizar, so the screen shows
                ' stored values, view descriptions and audit users, and Controla_Botoes(4) takes
                ' the new snapshot.
                lbl_ID.Text = Busca_Identity("TBL_CONTABIL_MODELO_RATEIO_ITENS")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()

            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            ' Reloads the grid so the saved percentage appears in the list used by the next sum
            ' check.
            Call Carrega_Totais_Itens()
            ' X_Novo_Registro_Item is a shared setting: when True, the Novo key is sent so another
            ' item entry starts straight after the save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            End If

            st_Status.Text = "Pronto."

        Catch EX As Exception
            ' State 1 is adStateOpen; the pending AddNew or edit is cancelled only when the
            ' recordset is open and on a record, so the next save does not start from a
            ' half-written row.
            If TbServicos_Autorizados.State = 1 AndAlso Not TbServicos_Autorizados.BOF AndAlso Not TbServicos_Autorizados.EOF Then TbServicos_Autorizados.CancelUpdate()
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose CD_ID is in the global Codigo_Pesquisado from the SEL view, which adds
    ''' company, account and cost-center descriptions and login names to the table columns.
    ''' Cancelar, Gravar, the grid double click and Shown set Codigo_Pesquisado before calling it.
    ''' It ends in Controla_Botoes(4), so a located row is shown in saved mode.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Type_Cast runs before the fields are filled, so a column that is null in the row
            ' leaves its control as Type_Cast set it.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL_Servicos_Autorizados As String

            With TbServicos_Autorizados

                ' Closed and reopened each time so the recordset holds exactly this row, which a
                ' later Gravar writes through.
                If .State = ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                SQL_Servicos_Autorizados = "SELECT * FROM DBO.SEL_CONTABIL_MODELO_RATEIO_ITENS" & " WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQL_Servicos_Autorizados, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after use so a later Shown or search does not reopen the same row
                ' by accident.
                Codigo_Pesquisado = 0
                SQL_Servicos_Autorizados = String.Empty

                ' When no row matches, the fields stay as Type_Cast left them and the tail still
                ' reloads header, grid and buttons.
                If .RecordCount > 0 Then

                    '| Atualiza Cabeçalho com Última Empresa Utilizada
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    ' Each column is copied only when numeric (dates only when a date), so null
                    ' columns never reach the text boxes.
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                    If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                    If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value
                    If IsNumeric(.Fields("NR_PERCENTUAL").Value) Then txt_NrPercentual.Text = .Fields("NR_PERCENTUAL").Value
                    If IsNumeric(.Fields("CD_OBRA").Value) Then txtObra.Text = .Fields("CD_OBRA").Value
                    If IsNumeric(.Fields("CD_COLABORADOR").Value) Then txtColaborador.Text = .Fields("CD_COLABORADOR").Value
                    If IsNumeric(.Fields("CD_VEICULO").Value) Then txtVeiculo.Text = .Fields("CD_VEICULO").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value


                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    '|----------------------------------------------------------------------------------
                    '| Carrega a Informação dos Usuários Cadastro e Última alteração...
                    '|----------------------------------------------------------------------------------
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    '| Buscar a descrição quando for alterar um cadastrado
                    '|--------------------------------------------------------------------------
                    If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                    If Not IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) Then lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                    If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value

                End If

            End With

            ' Stores the active control's text in Variaveis.txt_DescCampo;
            ' txt_NrPercentual_Validating compares against this value and skips its work when the
            ' text is unchanged.
            If ActiveControl Is Nothing = False Then Variaveis.txt_DescCampo = ActiveControl.Text

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' Mode 4 also takes the screen snapshot, which becomes the baseline a later save is
            ' compared with.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new empty row. Comando 0 is the user path: it obeys btn_Novo and, when btn_Editar
    ''' is off because a row is being entered or edited, offers to save first through Gravar(0).
    ''' Comando 2, from Excluir, closes the item recordset so the next save appends instead of
    ''' writing through the removed row. Any other value only resets.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                ' Answering No drops the pending edits; the reset below runs whichever answer is
                ' given.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)
                    End If

                End If

            End If

            If Comando = 2 Then
                If TbServicos_Autorizados.State = ObjectStateEnum.adStateOpen Then TbServicos_Autorizados.Close()
            End If

            ' Type_Cast runs first, then Formata_Campos turns the percentage into 0 in the
            ' configured decimals, and Controla_Botoes(1) sets the fields and resets the
            ' snapshots.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the model code and name from the frm_Contabil_Modelo_Rateio default instance;
    ''' ed_ModeloRateio is the key used by the grid query, the delete, the renumbering and Gravar.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            '| Move Dados Cabeçalho
            ed_ModeloRateio.Text = frm_Contabil_Modelo_Rateio.txt_Codigo.Text
            lbl_ModeloRateio.Text = frm_Contabil_Modelo_Rateio.txt_Modelo_Rateio.Text
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid, then reformats the percentage box; called after every load, save and
    ''' delete.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Forces txt_NrPercentual to a number and formats it with the percentage decimals configured
    ''' for Codigo_Filial, looked up on every call. Example with 2 decimals: 33.3333 becomes 33.33,
    ''' and non-numeric text becomes 0.00, with the decimal separator of the current culture. A
    ''' setting outside 0 to 7 leaves the text as it is after the zero check.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_NrPercentual.Text) = False Then txt_NrPercentual.Text = 0

            ' The group separators in these patterns only show for values of 1000 or more; between
            ' cases only the count of digits after the point changes.
            Select Case _servicoConfiguracoesFinanceiro.BuscarConfiguracaoFinanceiro(Codigo_Filial).NumeroCasasDecimaisPercentualCusto
                Case 0
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#0")
                Case 1
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,#0.0")
                Case 2
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,##0.00")
                Case 3
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,###0.000")
                Case 4
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,####0.0000")
                Case 5
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,#####0.00000")
                Case 6
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,######0.000000")
                Case 7
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,#######0.0000000")
            End Select

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Queries the view for every item of the current model ordered by CD_ITEM, binds it through a
    ''' new DataSet and BindingSource, and reselects the remembered row. The column names read
    ''' elsewhere, CD_ID, CD_EMPRESA and NR_PERCENTUAL, come from this view, so the sum check in
    ''' Gravar and the double click depend on it.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim Ds_Tabelas As New DataSet
            Dim Pesquisa_SQL As String
            Dim Bs_Tabelas As New BindingSource

            '| Pesquisa os Itens do Modelo de Rateio
            Pesquisa_SQL = "SELECT * FROM DBO.SEL_CONTABIL_MODELO_RATEIO_ITENS " &
                           "WHERE (CD_MODELO = " & Val(ed_ModeloRateio.Text) & ") ORDER BY CD_ITEM"


            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Pesquisa_SQL, Ds_Tabelas, "SEL_CONTABIL_MODELO_RATEIO_ITENS", 0)

            Bs_Tabelas.DataSource = Ds_Tabelas
            Bs_Tabelas.DataMember = Ds_Tabelas.Tables("SEL_CONTABIL_MODELO_RATEIO_ITENS").TableName
            dgv_Detalhamento.DataSource = Bs_Tabelas

            ' Row 0 is deselected first so only the remembered row stays selected; index 0 needs
            ' no change. An index at or beyond RowCount throws and is reported through
            ' Trata_Erros.
            If Linha_Atual > 0 Then

                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers CD_ITEM of the current model to 1, 2, 3 in their present order, with one UPDATE
    ''' per row matched by model and old item number. Example: after deleting item 3 of 1 to 5, rows
    ''' 1, 2, 4, 5 become 1, 2, 3, 4. The local Linha_Atual is the counter here and leaves the class
    ''' field for grid selection untouched.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim Linha_Atual As Integer = 1
        Try

            Dim TbItens_Relacao As New ADODB.Recordset
            Dim Sql As String

            With TbItens_Relacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM DBO.TBL_CONTABIL_MODELO_RATEIO_ITENS " & "WHERE (CD_MODELO = " & Val(ed_ModeloRateio.Text) & ") ORDER BY CD_ITEM"
            ' The client cursor is filled before any UPDATE runs, so the loop walks the item
            ' numbers as they were read, not the renumbered ones.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens_Relacao, Sql)

            Sql = String.Empty

            If TbItens_Relacao.RecordCount > 0 Then

                TbItens_Relacao.MoveFirst()
                Do While Not TbItens_Relacao.EOF

                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_MODELO_RATEIO_ITENS SET CD_ITEM = " & Linha_Atual & " WHERE (CD_MODELO = " & Val(ed_ModeloRateio.Text) & ") AND (CD_ITEM = " & TbItens_Relacao.Fields("CD_ITEM").Value & ")")
                    Linha_Atual = Linha_Atual + 1
                    TbItens_Relacao.MoveNext()
                Loop
            End If

            '| Libera Recursos...
            TbItens_Relacao.Close()
            TbItens_Relacao = Nothing

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Equal share for the row being saved: Comando 0 divides 100 by the row count plus the new
    ''' row, Comando 2 by the count minus one. Example: 3 rows give 100 / 4 = 25 for Comando 0 and
    ''' 100 / 2 = 50 for Comando 2. Only 0 and 2 are handled; other values return Nothing.
    ''' </summary>
    Private Function RecalculaPercentual(ByVal numeroDeRegistros As Integer, ByVal Comando As Integer)
        Dim novoValor As Object
        If Comando = 0 Then 'inserindo,
            novoValor = 100 / (numeroDeRegistros + 1)
        ElseIf Comando = 2 Then 'excluindo
            novoValor = 100 / (numeroDeRegistros - 1)
        End If

        Return novoValor
    End Function

    ''' <summary>
    ''' Centres the first column header and turns off AutoGenerateColumns; Load calls it before the
    ''' first bind, so the grid shows only its designer columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Reads NR_CASAS_DECIMAIS_VALOR_UNITARIO for the session filial and company into
    ''' Numero_Casas_Decimais_Vl_Unitario.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim TbConfiguracoesFilial As New ADODB.Recordset
            Dim Sql As String

            With TbConfiguracoesFilial
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '| Le a Configuração da Empresa/Filial para buscar o Número de Casas Decimais do Valor Unitário...

            Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO " &
                  "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                  "WHERE CD_FILIAL = " & Variaveis.Codigo_Filial & " AND " &
                  "CD_EMPRESA = " & Variaveis.Codigo_Empresa

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConfiguracoesFilial, Sql)
            Sql = String.Empty


            If TbConfiguracoesFilial.RecordCount > 0 Then

                If IsNumeric(TbConfiguracoesFilial.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbConfiguracoesFilial.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If

            TbConfiguracoesFilial.Close()
            TbConfiguracoesFilial = Nothing

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Closes every class recordset still open and releases the form through Libera_Form; runs only
    ''' after FormClosing has let the close go ahead.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Itens_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbServicos_Autorizados.State = ObjectStateEnum.adStateOpen Then TbServicos_Autorizados.Close()
            TbServicos_Autorizados = Nothing

            If TbEntidades.State = ObjectStateEnum.adStateOpen Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher: every menu button sends one of these keys, so shortcut and button reach
    ''' the same method. Each branch requires Shift not pressed and exits after one key. Novo moves
    ''' focus to the company box after the reset, while Cancelar moves it there before reloading.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Itens_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Handled stays False, so the key still reaches the focused control after the action.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_MODELO_RATEIO_ITENS", "SEL_CONTABIL_MODELO_RATEIO_ITENS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Contabil_Modelo_Rateio_Itens_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this one with frm_Nome CHAMOU_CADASTRO and a positive
    ''' Codigo_Pesquisado, that row is loaded at once and the form is not maximized; otherwise the
    ''' form only maximizes.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Itens_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try

            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Startup order matters: permissions first, since Controla_Botoes reads them; the financial
    ''' service before Carrega_Totais_Itens, since Formata_Campos needs it; recordset connections
    ''' before Novo; the header from the parent form before the grid query, which filters by
    ''' ed_ModeloRateio. Novo(0) then puts the form in include mode when btn_Novo is enabled.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Itens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            ' Ninject supplies the BancoContexto for the financial configuration service.
            _servicoConfiguracoesFinanceiro = New BuscaFinanceiroServico(IoC.Kernel.Get(Of BancoContexto)())

            With TbServicos_Autorizados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '| Alinha as Colunas Vertical à Centro...
            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            Call Novo(0)

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with alter rights are asked anything. With btn_Editar off, meaning a row is being
    ''' entered or edited, the user can keep the form, save it or drop the changes. Afterwards any
    ''' ErrorProvider mark still set, for instance from a save refused by validation, keeps the form
    ''' open through e.Cancel.
    ''' </summary>
    Private Sub frm_Contabil_Modelo_Rateio_Itens_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    ' OkCancel (1) plus AbortRetryIgnore (2) gives 3, the Yes/No/Cancel button
                    ' set, and DefaultButton3 makes Cancel the default, which is why the Case arms
                    ' test Cancel, Yes and No.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & _
                                               "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, My.Application.Info.Title)

                        '|--------------------------------------------------------------
                        '| Cancel = MsgBoxResult.Cancel 
                        '| Não deixa fechar o Form...
                        '|--------------------------------------------------------------
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        '|--------------------------------------------------------------
                        '| Yes = MsgBoxResult.Yes 
                        '| Efetua uma Gravação dos Dados Antes de Fechar o Form...
                        '|--------------------------------------------------------------
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            '| Libera Recurso em memória do Formulário para evitar erro de número excedido de recursos quando aberto várias telas em seqüência
                            '| áreas Administrativas. Não fechava por completa diversos formulários abertos anteriormente acarretando diversos erros.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()

                    End Select
                End If

                '| Verifica se o ErrorProvider foi acionado para não Permitir que o Form feche
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Menu"

    ''' <summary>
    ''' Each menu button only sends the key configured for its action, with Busca_Descricao_Tecla
    ''' turning the key code into SendKeys text, so all logic stays in the KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "Grid"

    ''' <summary>
    ''' Loads the double-clicked row by its CD_ID and remembers its index so the reload inside
    ''' Localizar reselects it. The RowCount check keeps an empty grid from reading CurrentRow.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Only a saved row, with a numeric lbl_ID, opens the change log; frm_Nome tells the log search
    ''' which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#Region "Campo Códiigo"

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by what Numeros returns for its code, so the box only
    ''' receives what that filter lets through.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Cd_Campo_Pesq opens the company search exactly as a click on its button would.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            '| Chama Tela de Pesquisa F9
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a numeric company code in TBL_EMPRESAS. Not found: an error mark and e.Cancel keep
    ''' focus in the box. Found: the description is shown and the mark cleared. Non-numeric or
    ''' empty: description and mark are cleared and focus may leave, and Gravar then marks the
    ''' missing code. Controla_Botoes also calls this directly after filling the default company.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbEmpresa As New ADODB.Recordset
                Dim Sql As String

                With TbEmpresa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresa, Sql)
                Sql = String.Empty

                If TbEmpresa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_Empresa.Text = TbEmpresa.Fields("DS_EMPRESA").Value
                    '| Limpa Error Provider...

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbEmpresa.Close()
                TbEmpresa = Nothing

            Else

                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's Name before the search opens, as every search button here
    ''' does.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub


    Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            '| Chama Tela de Pesquisa F9
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Gerencial_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Looks up an active management account of the session company Codigo_Empresa, not of the
    ''' company typed in txt_Empresa. When found it also overwrites the cost center code and
    ''' description with the account's own, so choosing an account after a cost center replaces it.
    ''' Non-numeric text changes nothing and leaves the old description.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating

        Try
            If IsNumeric(txt_Conta_Gerencial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                Dim TbConta_Gerencial As New ADODB.Recordset
                Dim Sql As String

                With TbConta_Gerencial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConta_Gerencial, Sql)
                Sql = String.Empty

                If TbConta_Gerencial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_Conta_Gerencial.Text = TbConta_Gerencial.Fields("DS_CONTA_GERENCIAL").Value
                    ' The cost center box is only filled from the account, so its own Validating
                    ' does not run for this value until focus passes through it.
                    If IsNumeric(TbConta_Gerencial.Fields("CD_CENTRO_CUSTO").Value) = True Then txt_Centro_Custo.Text = TbConta_Gerencial.Fields("CD_CENTRO_CUSTO").Value

                    '| Alimenta a Descrição do Centro de Custo da Conta Gerencial...
                    If Not IsDBNull(TbConta_Gerencial.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = TbConta_Gerencial.Fields("DS_CENTRO_CUSTO").Value

                    '| Limpa Error Provider...
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbConta_Gerencial.Close()
                TbConta_Gerencial = Nothing

            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            '| Chama Tela de Pesquisa F9
            If e.KeyCode = Cd_Campo_Pesq Then btn_Centro_Custo_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Empty text sets the required mark without cancelling, so focus can leave and
    ''' Verifica_ErrorProvider blocks the save later. A numeric code must be an active cost center
    ''' of the session company or focus is held; any other text gets the required mark.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Centro_Custo.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim TbConta_Corrente As New ADODB.Recordset
                Dim Sql As String

                With TbConta_Corrente
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConta_Corrente, Sql)
                Sql = String.Empty

                If TbConta_Corrente.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Centro_Custo.Text = TbConta_Corrente.Fields("DS_CENTRO_CUSTO").Value
                    '| Limpa Error Provider...
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)

                End If

                TbConta_Corrente.Close()
                TbConta_Corrente = Nothing

            Else

                lbl_Centro_Custo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo.Click

        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrPercentual_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPercentual.GotFocus
        Call ComFocus(Me, txt_NrPercentual, "Informa a Quantidade.", 0)
    End Sub
    ''' <summary>
    ''' NumerosD receives the key code and the active control's current text, so its result can
    ''' depend on what is already typed.
    ''' </summary>
    Private Sub txt_NrPercentual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPercentual.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrPercentual_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPercentual.LostFocus
        Call SemFocus(Me, txt_NrPercentual, 1)
    End Sub
    ''' <summary>
    ''' Skips all work when the text equals Variaveis.txt_DescCampo, which Localizar sets. Otherwise
    ''' non-numeric text becomes 0, a positive value clears the mark Gravar may have set for passing
    ''' 100, and the value is reformatted. A zero keeps any earlier mark.
    ''' </summary>
    Private Sub txt_NrPercentual_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPercentual.Validating
        Try
            If txt_NrPercentual.Text = Variaveis.txt_DescCampo Then Exit Sub

            '| Verifica se existe Número...
            If IsNumeric(txt_NrPercentual.Text) = False Then txt_NrPercentual.Text = 0

            If CDbl(txt_NrPercentual.Text) > 0 Then
                '| Limpa Error Provider...
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrPercentual, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region
    ''' <summary>
    ''' Vehicle, work and collaborator codes are optional: empty text clears the name label and
    ''' stops; otherwise BuscarNome fills the label.
    ''' </summary>
    Private Sub txtVeiculo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtVeiculo.Validating
        Try
            If txtVeiculo.Text = "" Then
                lblVeiculo.Text = ""
                Exit Sub
            End If
            BuscarNome(txtVeiculo, lblVeiculo, "TBL_ENTIDADES_VEICULOS", "DS_VEICULO", "CD_VEICULO", "")

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills campoNome for the code in campoCodigo. A code list containing ';' shows SELEÇÃO
    ''' MULTIPLA and skips the lookup. Otherwise BuscaNomePesquisaSecundaria searches nomeTabela,
    ''' with campoPesquisa receiving the description column and campoPesquisaNome the code column in
    ''' every call shown; on True the error mark on the code box is cleared, on False nothing
    ''' further happens here.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional filtroAdicional As String = "")

        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        Dim TbPesquisa As Boolean = BuscaNomePesquisaSecundaria(campoCodigo.Text,
                                                                nomeTabela,
                                                                campoNome,
                                                                campoCodigo,
                                                                campoPesquisa,
                                                                campoPesquisaNome,
                                                                "",
                                                                True,
                                                                False)

        If TbPesquisa Then
            Call Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    ''' <summary>
    ''' Builds a modal search over TBL_ENTIDADES_VEICULOS with code and description columns.
    ''' frm_Nome and Codigo_Pesquisado are reset first; btnVeiculo_Click reads the selection from
    ''' codigos_Pesquisados once ShowDialog returns.
    ''' </summary>
    Private Sub ChamarTelaPesquisaVeiculos()
        Variaveis.frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Veiculos"
        parametros.AdicionarColunaGrid("Codigo Veiculo", "CD_VEICULO", False, 1100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Veiculo", "DS_VEICULO", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_ENTIDADES_VEICULOS"
        parametros.sqlPesquisa = "SELECT CD_VEICULO,DS_VEICULO FROM TBL_ENTIDADES_VEICULOS "

        Dim telaPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        telaPesquisa.ShowDialog()

    End Sub
    ''' <summary>
    ''' Same pattern as the vehicle search, over TBL_OBRAS with CD_OBRA and DS_OBRA.
    ''' </summary>
    Private Sub ChamarTelaPesquisaObras()
        Variaveis.frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Obras"
        parametros.AdicionarColunaGrid("Codigo Obra", "CD_OBRA", False, 1100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Obra", "DS_OBRA", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_OBRAS"
        parametros.sqlPesquisa = "SELECT CD_OBRA,DS_OBRA FROM TBL_OBRAS "

        Dim telaPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        telaPesquisa.ShowDialog()

    End Sub
    ''' <summary>
    ''' Same pattern over TBL_ENTIDADES, with CD_ENTIDADE as code and DS_ENTIDADE as description.
    ''' </summary>
    Private Sub ChamarTelaPesquisaColaboradores()
        Variaveis.frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Colaboradores"
        parametros.AdicionarColunaGrid("Codigo Colaborador", "CD_ENTIDADE", False, 1100, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Descrição Colaborador", "DS_ENTIDADE", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_ENTIDADES"
        parametros.sqlPesquisa = "SELECT CD_ENTIDADE,DS_ENTIDADE FROM TBL_ENTIDADES"

        Dim telaPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        telaPesquisa.ShowDialog()

    End Sub
    ''' <summary>
    ''' ShowDialog blocks until the search closes, so codigos_Pesquisados read next holds its
    ''' result. Compared as a String, Nothing also equals empty text, so an empty result exits
    ''' before the box changes; a list with ';' is stored as returned and BuscarNome shows it as a
    ''' multiple selection.
    ''' </summary>
    Private Sub btnVeiculo_Click(sender As Object, e As EventArgs) Handles btnVeiculo.Click
        Try
            ChamarTelaPesquisaVeiculos()

            If codigos_Pesquisados = Nothing Then Exit Sub

            txtVeiculo.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtVeiculo, lblVeiculo, "TBL_ENTIDADES_VEICULOS", "DS_VEICULO", "CD_VEICULO", "")
            End If


        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule as the vehicle box: an empty work code clears the name and is allowed.
    ''' </summary>
    Private Sub txtObra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtObra.Validating
        Try
            If txtObra.Text = "" Then
                lblObra.Text = ""
                Exit Sub
            End If
            BuscarNome(txtObra, lblObra, "TBL_OBRAS", "DS_OBRA", "CD_OBRA", "")


        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the vehicle button, for works.
    ''' </summary>
    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Try
            ChamarTelaPesquisaObras()

            If codigos_Pesquisados = Nothing Then Exit Sub

            txtObra.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtObra, lblObra, "TBL_OBRAS", "DS_OBRA", "CD_OBRA", "")
            End If


        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same rule as the vehicle box: an empty collaborator code clears the name and is allowed.
    ''' </summary>
    Private Sub txtColaborador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtColaborador.Validating
        Try
            If txtColaborador.Text = "" Then
                lblColaborador.Text = ""
                Exit Sub
            End If
            BuscarNome(txtColaborador, lblColaborador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")

        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the vehicle button, for collaborators from TBL_ENTIDADES.
    ''' </summary>
    Private Sub btnColaborador_Click(sender As Object, e As EventArgs) Handles btnColaborador.Click
        Try
            ChamarTelaPesquisaColaboradores()

            If codigos_Pesquisados = Nothing Then Exit Sub

            txtColaborador.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtColaborador, lblColaborador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
            End If


        Catch EX As Exception
            Call Trata_Erros(EX.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub


End Class
