' Records the serial numbers of a single requisition item. The requisition context and the item
' context are read from the open frm_Requisicao and frm_Requisicao_Itens forms. Toolbar buttons
' only send configured shortcut keys, and the form's KeyDown handler turns those keys into Novo,
' Gravar, Relatorio, Alterar, Excluir, Cancelar or Close. A save writes through the shared TbSerie
' recordset, then reloads the row with Localizar and the grid with Carrega_Grid_Itens.
' Controla_Botoes sets field and button state from the TbPermissoes flags and a mode code, and
' after a record is located it snapshots the screen so field changes can be logged.
Imports ADODB

Public Class frm_Requisicao_Itens_Numero_Serie
    ''' <summary>
    ''' Shared between Localizar and the two save routines. Localizar opens it on the view for the
    ''' chosen item, and the save routines write through whatever is open. If it is closed, they
    ''' open it on the table itself so that AddNew inserts a fresh row. FormClosed closes it.
    ''' </summary>
    Dim TbSerie As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load by Procedures.Get_Permissao_Usuario.
    ''' Controla_Botoes, Relatorio and FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' flags, so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the record opened by double-click, used by Carrega_Grid_Itens to reselect
    ''' that row. Excluir decrements it after a delete, so opening row 3 and deleting it leaves row
    ''' 2 selected after the reload.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Sum of NR_QUANTIDADE for this requisition item, computed once at Load. FormClosing warns
    ''' when the grid holds fewer serials than this.
    ''' </summary>
    Dim Nr_Total_Itens_NF As Integer
    ''' <summary>
    ''' Snapshot of the screen taken in mode 4. It is compared with the previous snapshot to log
    ''' field changes for the shown item.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot. ReDim to one element in mode 1 marks it as having no real data, so
    ''' nothing is logged until a record has been located once.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form name and the current user into TbPermissoes with a
    ''' client cursor. It marks the caption read-only when no write permission is granted.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Dim cBanco As New Mivorio.Empresarial.Repositorio.RepositorioBase

        Try
            Me.IniciarMensagemStatusBar("Aguarde... Verificando Permissões de Acesso.")

            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient

            Dim Sql As String = String.Format("SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '{0}') AND (CD_CODUSUARIO = {1})", Me.Name, Variaveis.Codigo_Usuario)
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            'Verifica Permissões
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The caption is marked only when include, delete and alter are all denied; any
                ' single permission keeps the normal caption.
                Me.Text += " - SOMENTE LEITURA"
            End If

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons come from frm_Principal's shared image list by fixed index. A missing index raises an
    ''' exception that skips the remaining assignments and goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Mode codes used in this form: 1 from Novo and Cancelar for a blank entry, 3 from Alterar to
    ''' edit the shown item, and 4 after Localizar to browse a saved item.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal acaoFormulario As Byte)

        Try
            Me.IniciarMensagemStatusBar("Aguarde... Configurando Menu.")

            ' With no write permission at all, fields are locked and the write buttons disabled
            ' before any mode branch runs. In that case mode 1 does not reset the snapshots or
            ' reload the header from here.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                Exit Sub
            End If

            Select Case acaoFormulario
                ' New entry: fields are editable only with include permission, and Novo and Editar
                ' are disabled while the entry is pending.
                Case 1
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If
                    ' Resetting both arrays to one element makes the Length > 1 test in mode 4
                    ' fail once. The first locate after a new entry therefore only stores a
                    ' baseline instead of comparing against stale data.
                    ReDim Me.Vetor_Dados_Atual(0)
                    ReDim Me.Vetor_Dados_Anterior(0)
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    Call Carrega_Dados_Cabecalho()
                    Call frm_Principal.ErrorProvider.Clear()

                ' Editing requires alter permission; without it nothing changes and the form stays
                ' in browse state. Delete is offered only if X_EXCLUIR is also granted.
                Case 3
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

                ' Browse state: fields are read-only, and Novo and Editar follow the permissions
                ' while Salvar, Excluir and Cancelar are off.
                Case 4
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

                    Call frm_Principal.ErrorProvider.Clear()

                    ' Captures the screen as now shown, after Localizar has filled every field.
                    Me.Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                    ' Changes are written only when a real previous snapshot exists. Example:
                    ' locate item 2, edit it and save; Localizar runs mode 4 again and the two
                    ' snapshots are compared under the item number in lbl_Item.
                    If Me.Vetor_Dados_Anterior.Length > 1 Then
                        Call Procedures.Grava_Vetor_Dados_Tela(Me, _
                                                               "TBL_REQUISICAO_ITENS_NUMEROS_SERIE", _
                                                               Me.lbl_Item.Text, _
                                                               Me.Vetor_Dados_Atual, _
                                                               Me.Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next comparison.
                    Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual

            End Select

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            ' Runs even after the early Exit Sub, so the status bar always returns to "Pronto.".
            Call Me.FinalizarMensagemStatusBar()
        End Try

    End Sub

    ''' <summary>
    ''' Prints the serial report for the current requisition. It saves or offers to save pending
    ''' data first, so the report reflects what is on screen.
    ''' </summary>
    Private Sub Relatorio()
      
        Try
            ' ed_Lancamento is filled by Carrega_Dados_Cabecalho, and a successful save ends in
            ' Localizar, which refills it. If it is still not numeric after Gravar, the save did
            ' not complete and printing stops.
            If Not IsNumeric(Me.ed_Lancamento.Text) Then
                Call Me.Gravar(0)
                If Not IsNumeric(Me.ed_Lancamento.Text) Then
                    Exit Sub '*** Cancelou salvar alteração no cadastro ***
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Me.Gravar(0)
                    End If
                End If
            End If

            Me.IniciarMensagemStatusBar("Aguarde... Configurando Relatório.")

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Sets the global selection formula, restricting the report to this requisition's
            ' rows, before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_REQUISICAO_ITENS_NUMEROS_SERIE.CD_REQUISICAO} = " & Me.ed_Lancamento.Text

            Call Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", _
                                  "RELAÇÃO DE SÉRIES CADASTRADAS.", _
                                  "Relatório de Séries Cadastradas")

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The keyboard path calls this directly, so the Editar button state is what gates editing
    ''' here. That state is set by permissions and mode in Controla_Botoes.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            Call FocarTxtSerie()

            Call FinalizarMensagemStatusBar()
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' If a saved item is shown (numeric lbl_Item), it is reloaded from the database, discarding
    ''' edits. Otherwise the form is cleared and returned to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(Me.lbl_Item.Text) Then
                ' Codigo_Pesquisado hands the item number to Localizar, which clears it after use.
                Codigo_Pesquisado = Me.lbl_Item.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved row, asks for confirmation, deletes it by CD_ID and renumbers the rest. For an
    ''' unsaved entry, asks whether to abandon it. Both paths then reload the grid and start a blank
    ''' entry.
    ''' </summary>
    Private Sub Excluir()

        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            Me.IniciarMensagemStatusBar("Aguarde... Excluíndo Dados.")

            If IsNumeric(Me.lbl_ID.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox(String.Format("Confirma Exclusão da Série : {0}?", Me.txt_Serie.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                '*** Loading Iniciar ***
                Call Procedures.Loading_Inicia(False)

                'Exclui Dados Séries
                Procedures.Deleta_Dados("TBL_REQUISICAO_ITENS_NUMEROS_SERIE", String.Format("(CD_ID = {0})", Me.lbl_ID.Text))
                ' Keeps the grid selection on the row just before the deleted one once the grid
                ' reloads.
                Me.Linha_Atual -= 1

                ' Closes the numbering gap left by the delete. Example: items 1, 2, 3 and 4 with 2
                ' deleted become 1, 2 and 3.
                Call Me.Atualiza_Item()
            ElseIf MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Call Carrega_Grid_Itens()

            ' Novo(2) closes TbSerie, so the next save opens a fresh recordset and inserts a row
            ' instead of touching the deleted one.
            Call Novo(2)

            '*** Ajuste do Foco ***
            Call Me.FocarTxtSerie()

            Call FinalizarMensagemStatusBar()
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the save path from the parent form's operation combo: index 1 goes to GravarEntrada,
    ''' and any other index goes to GravarSaida.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        If frm_Requisicao.cmb_Operacao.SelectedIndex = 1 Then
            Call GravarEntrada()
        Else
            Call GravarSaida()
        End If
    End Sub

    ''' <summary>
    ''' Validates and saves the serial on the entry path, then reloads it. Rejected input clears or
    ''' flags txt_Serie and returns without writing.
    ''' </summary>
    Private Sub GravarEntrada()
        Dim sSQL As String

        Try
            ' Gates both the Salvar key and the Enter-in-observations path on the button state set
            ' by Controla_Botoes.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' The TAB keystroke is processed by the DoEvents below and moves focus off the current
            ' field, so its Validating handler runs before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty serial only sets an error icon; the save is actually stopped further down
            ' by Verifica_ErrorProvider.
            If Trim(Me.txt_Serie.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Blocks only new entries once the grid already holds as many serials as the item
            ' quantity. Example: quantity 5 with 5 rows rejects a sixth serial, while editing an
            ' existing one (numeric lbl_Item) passes.
            If Me.dgv_Detalhamento.RowCount >= frm_Requisicao_Itens.txt_NrQuantidade.Text Then
                If Not IsNumeric(Me.lbl_Item.Text) Then
                    MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" & vbNewLine & vbNewLine & _
                           "QUANTIDADE DE SÉRIES PERMITIDAS: " & frm_Requisicao_Itens.txt_NrQuantidade.Text, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Me.txt_Serie.Text = ""
                    Exit Sub
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' When the operation text matches this caption, the serial is checked by
            ' Verifica_Numero_Serie. Otherwise the three duplicate counts below are used.
            If frm_Requisicao.cmb_Operacao.Text = "1 - SAÍDA" Then

                If Not Verifica_Numero_Serie(frm_Requisicao_Itens.txt_Produto.Text, Me.txt_Serie.Text, Me.txt_Serie, Me.dgv_Detalhamento) Then
                    Exit Sub
                End If
            Else
                frm_Principal.st_Status.Text = "Aguarde... Verificando Série."
                Application.DoEvents()

                ' Any nonzero count rejects the serial: it is already in a requisition whose
                ' header has status 2, or elsewhere in this requisition (excluding the row being
                ' edited, matched by item order and item), or in the armament kardex serial table.
                ' Quotes are doubled so an apostrophe stays inside the SQL literal, and OrElse
                ' skips later queries once one matches.
                If Funcoes.Busca_Count("TBL_REQUISICAO_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_REQUISICAO AS CABECALHO ON SERIE.CD_REQUISICAO = CABECALHO.CD_REQUISICAO", String.Format("SERIE.DS_NR_SERIE = '{0}' AND CABECALHO.CD_STATUS = 2", Me.txt_Serie.Text.Replace("'", "''"))) > 0 OrElse
                        Funcoes.Busca_Count("TBL_REQUISICAO_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_REQUISICAO AS CABECALHO ON SERIE.CD_REQUISICAO = CABECALHO.CD_REQUISICAO", String.Format("SERIE.DS_NR_SERIE = '{0}' AND CABECALHO.CD_REQUISICAO = {1}", Me.txt_Serie.Text.Replace("'", "''"), frm_Requisicao_Itens.ed_Requisicao.Text) & If(IsNumeric(Me.lbl_Item.Text), " AND NOT (SERIE.CD_ITEM_ORDEM = " & CLng(frm_Requisicao_Itens.ed_Item.Text) & " AND SERIE.CD_ITEM = " & CLng(Me.lbl_Item.Text) & ")", "")) > 0 OrElse
                        Funcoes.Busca_Count("TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE", String.Format("NR_SERIE = '{0}'", Me.txt_Serie.Text.Replace("'", "''"))) > 0 Then
                    MsgBox("JÁ EXISTE UMA SÉRIE INFORMADA COM O VALOR ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Me.txt_Serie.Text = ""
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            '*** Loading Iniciar ***
            Call Procedures.Loading_Inicia(False)

            ' Opened this way, TbSerie targets TBL_REQUISICAO_ITENS_NUMEROS_SERIE with a
            ' pessimistic lock. When Localizar left it open on the view, the update goes through
            ' the located row instead.
            With Me.TbSerie
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    sSQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE (CD_REQUISICAO = 0)"
                    .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    sSQL = String.Empty
                End If

                ' A non-numeric lbl_Item means a new serial: AddNew, the creating user, and the
                ' next CD_ITEM within this requisition and item order from Busca_MaxItem.
                ' Otherwise the open row keeps its CD_ITEM and is overwritten.
                Dim Cd_Item As String = Me.lbl_Item.Text
                If Not IsNumeric(Me.lbl_Item.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    Cd_Item = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_ITENS_NUMEROS_SERIE", "(CD_REQUISICAO = " & frm_Requisicao_Itens.ed_Requisicao.Text & ")" & _
                                                                                                              " AND (CD_ITEM_ORDEM = " & frm_Requisicao_Itens.ed_Item.Text & ")")
                End If

                ' Requisition, item, material and quantity are copied from the parent item form on
                ' every save, so an edit also refreshes them.
                .Fields("CD_REQUISICAO").Value = frm_Requisicao_Itens.ed_Requisicao.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_ITEM_ORDEM").Value = frm_Requisicao_Itens.ed_Item.Text

                .Fields("CD_MATERIAL").Value = frm_Requisicao_Itens.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_Requisicao_Itens.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_Requisicao_Itens.lbl_Unidade.Text

                ' CDbl raises on a non-numeric quantity; the Catch then cancels the pending row.
                .Fields("NR_QUANTIDADE_REQUISICAO").Value = CDbl(frm_Requisicao_Itens.txt_NrQuantidade.Text)
                .Fields("DS_NR_SERIE").Value = Me.txt_Serie.Text
                .Fields("DS_OBS").Value = Me.txt_OBS.Text

                ' Marks the row as coming from the entry path; GravarSaida leaves this field
                ' untouched.
                .Fields("X_ENTRADA").Value = 1

                ' The timestamp comes from the database server through Busca_DataHora_Servidor,
                ' not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                .Update()
                ' Once lbl_Item holds the number, later saves in this session update the row
                ' instead of adding another.
                Me.lbl_Item.Text = Cd_Item
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            '*** Busca Codigo Gerado na Sessão e aplica ao Texto ***
            If Not IsNumeric(Me.lbl_ID.Text) Then
                ' After an insert, the generated identity goes into lbl_ID so that Excluir can
                ' delete by CD_ID.
                Me.lbl_ID.Text = Funcoes.Busca_Identity("TBL_REQUISICAO_ITENS_NUMEROS_SERIE")
            End If

            ' Localizar reloads the saved row, refills the screen and switches to mode 4, which
            ' also logs the change.
            Codigo_Pesquisado = Me.lbl_Item.Text

            Call Localizar()

            Call Me.Carrega_Grid_Itens()

            '*** Testa se é Novo Evento à partir do itens ***
            If Variaveis.X_Novo_Registro_Item = True Then
                ' When the global flag is set, the Novo shortcut is sent so the KeyDown handler
                ' opens the next blank serial at once.
                SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Info_Erro As Exception
            ' State 1 is adStateOpen. A positioned open recordset has its pending AddNew or edit
            ' cancelled so the row is not left half-written.
            If Me.TbSerie.State = 1 AndAlso Not Me.TbSerie.BOF AndAlso Not Me.TbSerie.EOF Then Me.TbSerie.CancelUpdate()
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same write sequence as GravarEntrada, with two differences: Verifica_Numero_Serie always
    ''' validates the serial before the error-icon check, and X_ENTRADA is not set.
    ''' </summary>
    Private Sub GravarSaida()
        Dim sSQL As String

        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(Me.txt_Serie.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Me.dgv_Detalhamento.RowCount >= frm_Requisicao_Itens.txt_NrQuantidade.Text Then
                If Not IsNumeric(Me.lbl_Item.Text) Then
                    MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" & vbNewLine & vbNewLine & _
                           "QUANTIDADE DE SÉRIES PERMITIDAS: " & frm_Requisicao_Itens.txt_NrQuantidade.Text, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Me.txt_Serie.Text = ""
                    Exit Sub
                End If
            End If

            ' Receives the product code, the serial, the text box and the grid; a False result
            ' stops the save with no write.
            If Not Verifica_Numero_Serie(frm_Requisicao_Itens.txt_Produto.Text, Me.txt_Serie.Text, Me.txt_Serie, Me.dgv_Detalhamento) Then
                Exit Sub
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            '*** Loading Iniciar ***
            Call Procedures.Loading_Inicia(False)

            With Me.TbSerie
                ' Opened on the table when closed, exactly as in GravarEntrada, so AddNew inserts
                ' into TBL_REQUISICAO_ITENS_NUMEROS_SERIE.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    sSQL = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE (CD_REQUISICAO = 0)"
                    .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    sSQL = String.Empty
                End If

                Dim Cd_Item As String = Me.lbl_Item.Text
                If Not IsNumeric(Me.lbl_Item.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    Cd_Item = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_REQUISICAO_ITENS_NUMEROS_SERIE", "(CD_REQUISICAO = " & frm_Requisicao_Itens.ed_Requisicao.Text & ")" & _
                                                                                                              " AND (CD_ITEM_ORDEM = " & frm_Requisicao_Itens.ed_Item.Text & ")")
                End If

                .Fields("CD_REQUISICAO").Value = frm_Requisicao_Itens.ed_Requisicao.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_ITEM_ORDEM").Value = frm_Requisicao_Itens.ed_Item.Text

                .Fields("CD_MATERIAL").Value = frm_Requisicao_Itens.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_Requisicao_Itens.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_Requisicao_Itens.lbl_Unidade.Text

                .Fields("NR_QUANTIDADE_REQUISICAO").Value = CDbl(frm_Requisicao_Itens.txt_NrQuantidade.Text)
                .Fields("DS_NR_SERIE").Value = Me.txt_Serie.Text
                .Fields("DS_OBS").Value = Me.txt_OBS.Text

                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                .Update()
                Me.lbl_Item.Text = Cd_Item
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            '*** Busca Codigo Gerado na Sessão e aplica ao Texto ***
            If Not IsNumeric(Me.lbl_ID.Text) Then
                ' The identity of the new row is kept in lbl_ID for deletion by CD_ID.
                Me.lbl_ID.Text = Funcoes.Busca_Identity("TBL_REQUISICAO_ITENS_NUMEROS_SERIE")
            End If

            Codigo_Pesquisado = Me.lbl_Item.Text

            Call Localizar()

            Call Me.Carrega_Grid_Itens()

            '*** Testa se é Novo Evento à partir do itens ***
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Info_Erro As Exception
            If Me.TbSerie.State = 1 AndAlso Not Me.TbSerie.BOF AndAlso Not Me.TbSerie.EOF Then Me.TbSerie.CancelUpdate()
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose CD_ITEM is in Codigo_Pesquisado for the current requisition and item
    ''' order. Zero means there is nothing to load and returns at once.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            ' The form is cleared first, so columns that come back null leave their controls blank
            ' rather than showing the previous item.
            Call Procedures.Type_Cast(Me)

            Me.IniciarMensagemStatusBar("Aguarde... Buscando Registro.")

            '*** Loading Iniciar ***
            Call Procedures.Loading_Inicia(False)

            ' An ADO recordset cannot be opened while already open, so it is closed before the new
            ' query.
            If Me.TbSerie.State = 1 Then Me.TbSerie.Close()

            Dim sSql As String = "SELECT * FROM DBO.SEL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE (CD_REQUISICAO = " & frm_Requisicao_Itens.ed_Requisicao.Text & ")" & _
                                                                                           " AND (CD_ITEM = " & Variaveis.Codigo_Pesquisado & ")" & _
                                                                                           " AND (CD_ITEM_ORDEM = " & frm_Requisicao_Itens.ed_Item.Text & ")"
            Me.TbSerie.Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Cleared right away so a later call does not reload a stale item number.
            Variaveis.Codigo_Pesquisado = 0

            ' RecordCount is reliable because Load set a client-side cursor. With no match, the
            ' cleared form goes to browse state.
            If Me.TbSerie.RecordCount <= 0 Then
                Call Controla_Botoes(4)
                '*** Loading Finalizar ***
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            '*** Carrega Campos do Cadastro Principal ***
            If IsNumeric(Me.TbSerie.Fields("CD_ID").Value) Then
                Me.lbl_ID.Text = Me.TbSerie.Fields("CD_ID").Value
            End If

            If IsNumeric(Me.TbSerie.Fields("CD_ITEM").Value) Then
                Me.lbl_Item.Text = Me.TbSerie.Fields("CD_ITEM").Value
            End If

            If Not IsDBNull(Me.TbSerie.Fields("DS_NR_SERIE").Value) Then
                Me.txt_Serie.Text = Me.TbSerie.Fields("DS_NR_SERIE").Value
            End If

            If Not IsDBNull(Me.TbSerie.Fields("DS_OBS").Value) Then
                Me.txt_OBS.Text = Me.TbSerie.Fields("DS_OBS").Value
            End If

            If IsDate(Me.TbSerie.Fields("DT_CADASTRO").Value) Then
                Me.lbl_DtCadastro.Text = Me.TbSerie.Fields("DT_CADASTRO").Value
            End If

            If IsDate(Me.TbSerie.Fields("DT_ATUALIZACAO").Value) Then
                Me.lbl_DtAtualizacao.Text = Me.TbSerie.Fields("DT_ATUALIZACAO").Value
            End If

            Me.IniciarMensagemStatusBar("Aguarde... Atualizando Relacionamentos.")

            If Not IsDBNull(Me.TbSerie.Fields("DS_LOGIN").Value) Then
                Me.lbl_Usuario.Text = Me.TbSerie.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(Me.TbSerie.Fields("DS_LOGINAT").Value) Then
                Me.lbl_UsuarioAt.Text = Me.TbSerie.Fields("DS_LOGINAT").Value
            End If

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            ' Mode 4 runs after all fields are filled, so the screen snapshot reflects the loaded
            ' record.
            Call Controla_Botoes(4)

            Call FinalizarMensagemStatusBar()

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it is gated by the Novo button and offers to save a pending
    ''' entry. Comando 2 follows a delete and closes TbSerie. Every call clears the form and enters
    ''' mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            Me.IniciarMensagemStatusBar("Aguarde... Adicionando Novo Registro.")

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Editar button means a new or edited entry is pending.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If Me.TbSerie.State = 1 Then Me.TbSerie.Close()
            End If

            Call Procedures.Type_Cast(Me)

            Call Controla_Botoes(1)

            Call FinalizarMensagemStatusBar()

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the requisition and item context from the parent forms into this form's read-only
    ''' header fields. This form's own st_Status shows progress here, not frm_Principal's.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            Me.st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Lancamento.Text = frm_Requisicao.lbl_Cod.Text
            Me.ed_Cliente.Text = frm_Requisicao.txt_Cliente.Text
            Me.lbl_Cliente.Text = frm_Requisicao.lbl_Cliente.Text
            Me.ed_DtEmissao.Text = frm_Requisicao.txt_DtEmissao.Text
            Me.ed_Usuario.Text = frm_Requisicao.lbl_Usuario.Text

            Me.ed_Produto.Text = frm_Requisicao_Itens.txt_Produto.Text
            Me.lbl_Produto.Text = frm_Requisicao_Itens.lbl_Produto.Text

            Me.ed_Item.Text = frm_Requisicao_Itens.ed_Item.Text
            Me.ed_NrQuantidade.Text = frm_Requisicao_Itens.txt_NrQuantidade.Text

            Me.st_Status.Text = "Pronto."

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM as 1, 2, 3… in ascending order for this requisition and item order. Each
    ''' row gets a number no greater than its old one. Example: 1, 3, 4 become 1, 2, 3, and row 3
    ''' can become 2 only because 2 is free.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim TbItens As New ADODB.Recordset

            TbItens.ActiveConnection = ConexaoBd.CnBanco
            TbItens.CursorLocation = CursorLocationEnum.adUseClient

            ' The client-side recordset keeps the old CD_ITEM values, so each UPDATE can target a
            ' row by its number before renumbering.
            Dim sSql As String = String.Format("SELECT * FROM DBO.TBL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE (CD_REQUISICAO = {0}) AND (CD_ITEM_ORDEM = {1}) ORDER BY CD_ITEM", Me.ed_Lancamento.Text, frm_Requisicao_Itens.ed_Item.Text)
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, sSql)

            If TbItens.RecordCount > 0 Then
                Dim Ds_Item As Integer = 1
                TbItens.MoveFirst()

                Do While Not TbItens.EOF

                    ' The item order is passed as a separate Long argument for the ? placeholder,
                    ' while the other values are formatted into the text.
                    Executar_Consulta(String.Format("UPDATE DBO.TBL_REQUISICAO_ITENS_NUMEROS_SERIE SET CD_ITEM = {0} WHERE (CD_REQUISICAO = {1}) AND (CD_ITEM_ORDEM = ?) AND (CD_ITEM = {2})", Ds_Item, Me.ed_Lancamento.Text, TbItens.Fields("CD_ITEM").Value), CLng(frm_Requisicao_Itens.ed_Item.Text))

                    Ds_Item += 1
                    TbItens.MoveNext()

                Loop
            End If

            TbItens.Close()
            TbItens = Nothing

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid from the view for this requisition and item order via a DataSet and
    ''' BindingSource. The grid's row count then drives the quantity checks in the save routines and
    ''' in FormClosing.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            ' *** Declaração das Variáveis ***
            Dim ConjuntoDados As New DataSet()
            Dim bind_Informacoes As New BindingSource

            Dim sSql As String = String.Format("SELECT * FROM DBO.SEL_REQUISICAO_ITENS_NUMEROS_SERIE WHERE (CD_REQUISICAO = {0}) AND (CD_ITEM_ORDEM = {1}) ORDER BY CD_ITEM", Me.ed_Lancamento.Text, frm_Requisicao_Itens.ed_Item.Text)

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            '*** Loading Iniciar ***
            Call Procedures.Loading_Inicia(False)

            Call Procedures.Set_Data_Pesquisa(sSql, ConjuntoDados, "SEL_REQUISICAO_ITENS_NUMEROS_SERIE")

            bind_Informacoes.DataSource = ConjuntoDados
            bind_Informacoes.DataMember = ConjuntoDados.Tables("SEL_REQUISICAO_ITENS_NUMEROS_SERIE").TableName
            dgv_Detalhamento.DataSource = bind_Informacoes

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            '*** Loading Finalizar ***
            Call Procedures.Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the second column's header. AutoGenerateColumns is turned off before Shown loads the
    ''' grid.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub FocarTxtSerie()
        ' In read-only mode txt_Serie is disabled, so focus is moved only when the field can take
        ' input.
        If txt_Serie.Enabled Then txt_Serie.Focus()
    End Sub

    Private Sub IniciarMensagemStatusBar(ByVal mensagem As String)
        frm_Principal.st_Status.Text = mensagem
        ' DoEvents repaints the status bar before the slow work that follows.
        Application.DoEvents()
    End Sub

    Private Sub FinalizarMensagemStatusBar(Optional ByVal mensagem As String = "Pronto.")
        frm_Principal.st_Status.Text = mensagem
    End Sub

    ''' <summary>
    ''' Permissions are loaded before Novo(0), because Controla_Botoes reads TbPermissoes. The
    ''' connection and client cursor are set on TbSerie before any save or Localizar opens it.
    ''' </summary>
    Private Sub frm_Requisicao_Itens_Numero_Serie_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            '*** Verifica Permissões de Acesso para cada Usuários ***
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            '*** Atribui Dicas do Sistema ***
            Call Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)

            Call Me.Carrega_Imagens()

            '*** Carrega Configuração do Formulário  ***
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            '*** Atribui Caixa de Texto de Foco ***
            Call Cria_TxtFoco(Me)

            '*** Rotina para Atribuir Connection nos RecordSets ***
            Me.TbSerie.ActiveConnection = ConexaoBd.CnBanco
            Me.TbSerie.CursorLocation = CursorLocationEnum.adUseClient

            ' Sums the quantity across the item rows for this requisition and item; FormClosing
            ' compares the grid against this total.
            Nr_Total_Itens_NF = Funcoes.Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_REQUISICAO_ITENS", String.Format("(CD_REQUISICAO = {0}) AND (CD_ITEM = {1})", frm_Requisicao_Itens.ed_Requisicao.Text, frm_Requisicao_Itens.ed_Item.Text))

            Call Gera_Dados_Numeros_Series()

            Call Novo(0)

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Requisicao_Itens_Numero_Serie_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Call Alinha_Header()

            ' When opened from a caller marked "CHAMOU_CADASTRO" with an item number pending, that
            ' item is located and the rest, including maximizing, is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Requisicao_Itens_Numero_Serie_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' State 1 is adStateOpen; only open recordsets are closed before release.
            If Me.TbSerie.State = 1 Then Me.TbSerie.Close()
            Me.TbSerie = Nothing

            If Me.TbPermissoes.State = 1 Then Me.TbPermissoes.Close()
            Me.TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Three checks in order: fewer serials than the item quantity asks for confirmation; with
    ''' alter permission, remaining error icons cancel the close; and a pending edit asks whether to
    ''' save. Example: quantity 5 with 3 rows shows the warning first.
    ''' </summary>
    Private Sub frm_Requisicao_Itens_Numero_Serie_FormClosing(sender As Object, formClosingEventArgs As FormClosingEventArgs) Handles Me.FormClosing

        Try
            If dgv_Detalhamento.RowCount < Nr_Total_Itens_NF Then
                If MsgBox(String.Format("A Quantidade de Números de Série Cadastradas é Inferior à Quantidade de Produtos!{0}Confirma Fechar Cadastro de Séries?", vbCrLf), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    formClosingEventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            If TbPermissoes.Fields("X_Alterar").Value Then
                ' Cancel follows Verifica_ErrorProvider, so unresolved error icons keep the form
                ' open.
                formClosingEventArgs.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

            If TbPermissoes.Fields("X_Alterar").Value AndAlso Not btn_Editar.Enabled Then
                Select Case MsgBox(String.Format("{0} não salvo.{1}Salvar Registro?", Me.Text, vbCrLf), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    Case MsgBoxResult.Cancel
                        formClosingEventArgs.Cancel = True
                        Exit Sub
                    Case MsgBoxResult.Yes
                        Call Gravar(0)
                    Case MsgBoxResult.No
                        frm_Principal.ErrorProvider.Clear()

                        ' When the MDI parent is closing, the form is disposed directly after
                        ' discarding the edit.
                        If formClosingEventArgs.CloseReason = CloseReason.MdiFormClosing Then
                            MyBase.Dispose()
                        End If
                    Case Else
                        Exit Sub
                End Select
            End If

        Catch Info_Erro As Exception
            Call Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", Info_Erro.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its configured shortcut key, so clicks and keyboard both run
    ''' through the single KeyDown dispatcher.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history exists only for a saved item. frm_Nome tells the log lookup form which
        ' form opened it.
        If IsNumeric(Me.lbl_Item.Text) Then
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        ' ComFocus receives the control and its description on entry; SemFocus is called for the
        ' same control on exit.
        Procedures.ComFocus(Me, Me.txt_Serie, "Número de Série.")
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        Procedures.SemFocus(Me, Me.txt_Serie)
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Procedures.ComFocus(Me, Me.txt_OBS, "Observações Gerais.")
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Procedures.SemFocus(Me, Me.txt_OBS)
    End Sub

    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        ' Each typed character is replaced by what Funcoes.Letras returns for it.
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub

    Private Sub frm_Requisicao_Itens_Numero_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab processes every key press that reaches the form.
            Procedures.Enter_Tab(Me, e)
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the observations field is offered as a save shortcut, with No as the default
        ' answer.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps each configured key, pressed without Shift, to its action. Handled stays False, so the
    ''' key is not suppressed for other handlers.
    ''' </summary>
    Private Sub frm_Requisicao_Itens_Numero_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                Call FocarTxtSerie()
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to txt_Serie before Cancelar, so Cancelar does not trigger another
                ' control's validation on a form that is about to be reloaded.
                Call FocarTxtSerie()
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_REQUISICAO_ITENS_NUMEROS_SERIE", "SEL_REQUISICAO_ITENS_NUMEROS_SERIE")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' A double-click on an empty grid has no current row, so it returns early.
            If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The row's CD_ITEM becomes the search code, and its index is kept so the reloaded
            ' grid reselects this row.
            Variaveis.Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Me.Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index

            Call Localizar()
        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            ' Skipped when the text equals the global txt_DescCampo.
            If Me.txt_Serie.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only sets or clears the error icon and never cancels the focus change. Saving is
            ' blocked later by Verifica_ErrorProvider.
            If Trim(Me.txt_Serie.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Serie, String.Empty, ErrorIconAlignment.MiddleLeft)
            End If

        Catch Info_Erro As Exception
            Call Trata_Erros(Info_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Numero_Serie_Disponivel_Click(sender As Object, e As EventArgs) Handles btn_Numero_Serie_Disponivel.Click
        ' frm_Nome marks this form as the caller of the available serial number lookup.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqNumero_Serie)
    End Sub
End Class
