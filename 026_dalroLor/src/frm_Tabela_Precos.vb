' Maintains price-table headers (TBL_TABELA_PRECOS) on a Windows Forms screen through ADODB
' recordsets, and can also print, copy, or delete them along with their item rows. Load fills
' TbPermissoes and binds TbTabela to the shared connection, then Novo(0) puts the screen into the
' new-record state. Toolbar clicks send shortcut keys with SendKeys, and frm_Tabela_Precos_KeyDown
' turns each key into Novo, Gravar, Localizar, Alterar, Excluir or Cancelar. Records move between
' forms through shared globals such as Codigo_Pesquisado, frm_Nome and frm_Chamou: Localizar reads
' Codigo_Pesquisado, fills the controls and resets it to 0. The Enabled flags of btn_Editar and
' btn_Salvar record whether the screen holds unsaved edits, and several routines read them to
' decide whether to offer a save.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

''' <summary>
''' Controla_Botoes sets which toolbar buttons are enabled, and the other routines read those flags
''' back as the screen state. A disabled btn_Editar means a new or edited record has not been saved
''' yet. An enabled btn_Salvar means the same thing to the services-detail button.
''' </summary>
Public Class frm_Tabela_Precos

    '------------------------------------------------
    ' DECLARAÇÃO DAS VARIÁVEIS PRIVADAS DO MÓDULO ''
    '------------------------------------------------

    Private TbTabela As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario in Load.
    ''' Controla_Botoes, Relatorio, FormClosing, KeyDown and the items button all read its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR fields directly. Every one of those reads assumes the
    ''' recordset is open on a current row.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshot returned by Carrega_Vetor_Dados_Tela when a record is displayed
    ''' (Controla_Botoes case 4). Its one-element initial size acts as the "no snapshot yet" marker
    ''' tested with Length &gt; 1.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot of the previously displayed state of the same record. Controla_Botoes case 1 resets
    ''' it to one element, so the first display after a new record writes no change log. Example:
    ''' load record 5 (nothing logged, baseline taken), edit and save; Gravar reloads through
    ''' Localizar, and the old and new snapshots go to Grava_Vetor_Dados_Tela under code 5.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    '-----------------------------------------------
    ' FUNÇÃO PARA RETORNO DA PERMISSÃO DE USUÁRIO ''
    '-----------------------------------------------

    Private Function Get_Permissao_User_OLD() As Byte

        ' Runs the same permission query that Load delegates to Get_Permissao_Usuario, but fills
        ' only the title suffix. Any database error goes to Trata_Erros instead of propagating.
        Try

            ' The status text is set and DoEvents is called so the bar repaints before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim SQL As String

            ' A client-side cursor makes RecordCount and field reads available once
            ' Abrir_RecordSet returns.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Permissions are keyed by this form's Name and the session user code, so renaming the
            ' form changes which permission row is found.
            SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            ' Read-only means all three flags are False. Having any one of them keeps the normal
            ' title.
            If TbPermissoes("X_INCLUIR").Value = False And
               TbPermissoes("X_EXCLUIR").Value = False And
               TbPermissoes("X_ALTERAR").Value = False Then

                ' The suffix is appended to the current caption. Calling this more than once would
                ' append it again.
                Text = Text & " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

    ' *************************************************************************************************
    ' Rotina...: Carrega_Imagens()
    ' Objetivo.: Rotina responsável por carregar a litas de imagens para os botões e menus
    ' *************************************************************************************************

    Private Sub Carrega_Imagens()
        ' The toolbar images are indices into the main form's shared image list, so that list's
        ' order decides every icon here.
        Try

            ' *****************************************
            ' * Carrega imagens para o menu do Form.  *
            ' *****************************************
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' ********************************************
            ' * Carrega imagens para os botões do Form.  *
            ' ********************************************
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            ' Index 96 is the highest one used. If the shared list has fewer entries, this
            ' assignment throws, Trata_Erros reports it, and the images assigned before it stay in
            ' place.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Controla_Botoes(Byval Comando as integer)
    ' Objetivo.: Rotina responsável por controlar o menu da Tela e os eventos dos botões para a tela
    ' O Parâmetro-> Comando -> Serve para definir qual o estado os botões do Menu ficarão.
    ' Para isso utilize os seguinte parâmetros:
    ' 0 - Nenhuma alteração no menu na tela, permanece como está;
    ' 1 - Novo - Significa que o usuário clicou no botão que dá inicio am um novo cadastro. Neste
    ' sentido a tela entrará  num estado de não gravado. Ou seja, os botões de Novo, Excluir,
    ' Pesquisar e demais ficarão inativos, clicando apenas em gravar ou cancelar.
    ' 3 - Editar - Esta opção já sustenta um estado onde algum registro acabou de ser visualizado e agora
    ' o usuário da tela clicou no botão editar, para alterar o registro. Neste sentido  os botões de gravar
    ' você cancelar ficaram ativos, mas o botão novo será desativado.
    ' 4 - Será Utilizado Quando o Usuário Clicar em Um Item Localizado na Tela de Pesquisa, Ou Seja, Se For
    ' Uma Pesquisa. O Comando 4 Fará Com Que o Sistema Carregue Os Dados Para Tela. Attention!
    ' *************************************************************************************************

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Comando 1 is a new record, 3 is editing, and 4 is a record just loaded. Case 0 and any
        ' other value change nothing except the status text. The read-only test runs first and
        ' overrides Comando entirely. For users with none of the three permissions, neither the
        ' snapshot nor the change log in case 4 is ever taken.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Caso o usuário não tenha permissão para incluir, alterar ou excluir, desabilita tudo.
            If (TbPermissoes("X_INCLUIR").Value = False And
               TbPermissoes("X_EXCLUIR").Value = False And
               TbPermissoes("X_ALTERAR").Value = False) Then

                ' Habilita_Campo is called with 2 on every read-only path and with 1 where typing
                ' is allowed. btn_Cancelar and btn_Pesquisar are left as they were.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False : btn_Salvar.Enabled = False : btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Each case sets only the buttons it cares about. A button not named in a case
                ' keeps the state the previous call left it in.
                Select Case Comando
                    Case 1  ' Opção Novo

                        ' Without X_INCLUIR the new-record screen stays locked. Gravar then exits
                        ' at its btn_Salvar guard, so nothing can be inserted.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            ' btn_Excluir is enabled even for an unsaved record. On such a record
                            ' Excluir only asks "Cancelar Cadastro?" and resets the screen without
                            ' touching the database.
                            Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me) : btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots back to one element makes the next case-4 load
                        ' skip Grava_Vetor_Dados_Tela. A newly saved record is therefore never
                        ' compared against the data of the record shown before it.
                        ReDim Vetor_Dados_Atual(0) : ReDim Vetor_Dados_Anterior(0)
                        ' btn_Editar disabled is the "unsaved" flag that Novo, Relatorio,
                        ' FormClosing, KeyDown and btn_Detalhamento_Itens test before offering to
                        ' save.
                        btn_Novo.Enabled = False : btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' txt_Codigo only shows a suggested next code. Gravar decides between
                        ' insert and update from lbl_Cod, so this value does not turn the screen
                        ' into an existing record.
                        txt_Codigo.Text = Busca_MaxItem("CD_TABELA_PRECO", "TBL_TABELA_PRECOS", "")

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ' The Validating handler is called directly to fill lbl_Filial and set the
                        ' error icon for the session's branch; the Cancel flag it may set is not
                        ' read. txt_DescCampo is cleared first so the lookup always runs for the
                        ' branch code.
                        Dim Arg As New System.ComponentModel.CancelEventArgs()
                        txt_DescCampo = ""
                        ed_Filial.Text = Codigo_Filial
                        ed_Filial_Validating(Me, Arg)

                        ' txt_DescCampo is emptied again after the lookup, so the next Validating
                        ' handler compares against an empty string and treats any non-empty field
                        ' as changed.
                        txt_DescCampo = ""
                        ' Clearing ErrorProvider here removes any icon the branch lookup just set,
                        ' so Gravar's Verifica_ErrorProvider check does not see it. lbl_Filial
                        ' keeps the name the lookup found. Formata_Campos turns blank percentage
                        ' boxes into 0 in Standard format.
                        frm_Principal.ErrorProvider.Clear() : Formata_Campos()

                    Case 3  ' Opção Editar

                        ' Without X_ALTERAR this case does nothing. Alterar only reaches it while
                        ' btn_Editar is enabled, and case 4 enables btn_Editar only when X_ALTERAR
                        ' is set.
                        If TbPermissoes("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Editar.Enabled = False
                            ' Delete is offered during editing only with X_EXCLUIR. Case 4 never
                            ' enables it, so a record can be deleted only after pressing Edit.
                            If TbPermissoes("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True

                        End If

                    Case 4  ' Opção Localizar

                        ' The loaded record is shown locked. Editing requires Alterar to call case
                        ' 3.
                        Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        ' Disabling btn_Cancelar and btn_Salvar while btn_Editar may be enabled
                        ' marks the screen as saved.
                        btn_Excluir.Enabled = False : btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear() : Formata_Campos()

                        ' The snapshot is taken after Formata_Campos, so percentages are compared
                        ' in their formatted form.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' A change log is written only when a baseline from an earlier display
                            ' exists. The record key passed is lbl_Cod, which Localizar has just
                            ' set.
                            Grava_Vetor_Dados_Tela(Me, "TBL_TABELA_PRECOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next display of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                    Case Else

                End Select

            End If

            ' Status is reset to "Pronto." even on the read-only path and for unhandled Comando
            ' values.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Relatorio()
    ' Objetivo.: Rotina responsável pela impressão do relatório
    ' ************************************************************************************************

    Private Sub Relatorio(ByVal Comando As Long)
        ' Comando 0 prints the loaded table, 1 prints all tables in the second layout, and any
        ' other value (2 from its button) prints all tables per payment form in the third layout.
        ' Only Comando 0 depends on the loaded record.
        Try

            ' The single-table report needs a stored code, so an unsaved screen is saved first.
            If Comando = 0 Then
                If IsNumeric(lbl_Cod.Text) = False Then

                    ' Gravar can do nothing (btn_Salvar disabled) or stop on validation errors. In
                    ' either case lbl_Cod stays non-numeric and the next line ends the routine
                    ' without printing.
                    Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

                Else

                    ' For a stored record, the save prompt appears only while editing (btn_Editar
                    ' disabled) and only with X_ALTERAR. Answering No prints the data as stored in
                    ' the database, not as shown on screen.
                    If TbPermissoes("X_ALTERAR").Value = True Then

                        If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)

                    End If

                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The print-settings form opens before a layout is chosen, for every Comando.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            If Comando = 0 Then

                ' frm_Chamou and Ds_Formula_Relatorio are shared globals that must be set before
                ' Centra_Relatorio. Example: with lbl_Cod "12" the record-selection formula
                ' becomes {SEL_TABELA_PRECOS.CD_TABELA_PRECO} = 12.
                frm_Chamou = Name : Ds_Formula_Relatorio = "{SEL_TABELA_PRECOS.CD_TABELA_PRECO} = " & lbl_Cod.Text
                Centra_Relatorio("rel_Tabela_Precos.lay", "RELAÇÃO DE TABELA DE PREÇOS.", "Relatório de Tabela de Preços", Nothing, "", 0)

            ElseIf Comando = 1 Then

                ' The "> 0" formula selects every item row of every table. The "_Layout2" suffix
                ' on frm_Chamou tells this call apart from the single-table one.
                frm_Chamou = Name & "_Layout2" : Ds_Formula_Relatorio = "{SEL_TABELA_PRECOS_ITENS.CD_TABELA_PRECO} > 0"
                Centra_Relatorio("rel_Tabela_Precos_Layout2.lay", "RELAÇÃO DE TABELA DE PREÇOS.", "Relatório de Tabela de Preços", Nothing, "", 0)

            Else

                ' Same all-tables formula as layout 2, with its own frm_Chamou suffix and report
                ' title.
                frm_Chamou = Name & "_Layout3" : Ds_Formula_Relatorio = "{SEL_TABELA_PRECOS_ITENS.CD_TABELA_PRECO} > 0"
                Centra_Relatorio("rel_Tabela_Precos_Layout3.lay", "RELAÇÃO DE TABELA DE PREÇOS.", "Relatório de Tabela de Preços - Forma de Pagamento", Nothing, "", 0)

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Alterar()
    ' Objetivo.: Rotina responsável por colocar o registro em modo de edição
    ' *************************************************************************************************

    Private Sub Alterar()
        ' Editing is entered only through Controla_Botoes(3), which enforces X_ALTERAR.
        Try

            ' The shortcut key reaches this routine even when the button is disabled. This guard
            ' makes the key follow the button's state.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            ' Focus is moved only when the field is enabled, because case 3 leaves the fields
            ' locked without X_ALTERAR.
            If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Cancelar()
    ' Objetivo.: Rotina responsável por cancelar a inclusão e/ou alteração de um registro
    ' *************************************************************************************************

    Private Sub Cancelar()
        ' A numeric lbl_Cod means a stored record. Cancelling it reloads the record from the
        ' database, which discards on-screen edits and restores the case-4 button state.
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                ' For an unsaved record, Cancelar follows the same order as Novo: Type_Cast first,
                ' then case 1, which assigns a fresh suggested code and branch.
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotina...: Excluir()
    ' Objetivo.: Rotina responsável pela exclusão de um registro
    ' ************************************************************************************************

    Private Sub Excluir()
        ' Deletion runs only while editing with X_EXCLUIR, the only state in which Controla_Botoes
        ' enables btn_Excluir for a stored record. It also requires that nothing references the
        ' table.
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            ' The link check runs before the stored/unsaved test and uses txt_Codigo. It returns
            ' False when that box is not numeric, when any referencing row exists, or when it
            ' throws. Each of these stops the deletion.
            If Not Get_Tabelas_Preco_Vinculadas() Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Tabela : " & txt_Tabela.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo,
                          My.Application.Info.Title) = vbNo Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()
                Loading_Inicia(False)

                With TbTabela
                    ' TbTabela is reused for the item query, so the header recordset opened by
                    ' Localizar is closed first.
                    If .State = ObjectStateEnum.adStateOpen Then .Close()

                    Dim SQL As String = "SELECT * FROM DBO.TBL_TABELA_PRECOS_ITENS WHERE (CD_TABELA_PRECO = " & lbl_Cod.Text & ")"

                    ' No connection is passed because Load already set ActiveConnection and a
                    ' client cursor on TbTabela. The client cursor is also what makes RecordCount
                    ' usable on the next line.
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        frm_Principal.st_Status.Text = "AGUARDE... EXCLUÍNDO OS ITENS DA TABELA DE PREÇO."
                        Application.DoEvents()

                        ' Item rows are removed before the header at Deleta_Dados, child rows
                        ' first. Each DELETE is keyed by the table code, not by item, so the first
                        ' pass already removes all rows for this table. The client-side cursor
                        ' still walks the rows it read beforehand.
                        While .EOF = False
                            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & .Fields("CD_TABELA_PRECO").Value)
                            .MoveNext()
                        End While
                    End If
                End With

                ' The header row is deleted last, filtered by the code shown in lbl_Cod.
                Deleta_Dados("TBL_TABELA_PRECOS", "(CD_TABELA_PRECO = " & lbl_Cod.Text & ")")

            Else
                ' An unsaved record has nothing in the database, so only the user's confirmation
                ' is needed before the screen is reset.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                          My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Comando 2 makes Novo close TbTabela, which still holds the item query. The next
            ' Gravar then reopens it on the header table.
            Novo(2)

            If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotina...: Gravar()
    ' Objetivo.: Rotina responsável pela gravação/atualização dos dados
    ' ************************************************************************************************

    Private Sub Gravar(ByVal Comando As Byte)
        ' Saves the screen into TbTabela, inserting when lbl_Cod is not numeric and updating the
        ' loaded row otherwise. It then reloads the record through Localizar, which restores the
        ' locked state and writes the change log.
        Try

            ' btn_Salvar is enabled only in the new state with X_INCLUIR or in the edit state with
            ' X_ALTERAR. Calls from Relatorio, Novo, FormClosing and the other routines therefore
            ' do nothing in any other state.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab moves focus out of the current field. The DoEvents below lets it be
            ' processed, so that field's Validating handler updates ErrorProvider before the
            ' checks run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The name is checked here as well as in txt_Tabela_Validating, because that handler
            ' is skipped when the text equals txt_DescCampo.
            If Trim(txt_Tabela.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "Nome da Tabela é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' Any control still carrying an error icon blocks the save and receives the focus.
            ' This includes the branch code and the name.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbTabela

                ' A closed recordset (State 0) is opened on a query that selects code 0. It
                ' returns an updatable recordset for AddNew. When Localizar has left TbTabela
                ' open, the loaded row is updated in place. Example: after loading record 7, the
                ' assignments below overwrite record 7's fields.
                If .State = 0 Then

                    Dim SQL As String = "SELECT * FROM DBO.TBL_TABELA_PRECOS WHERE (CD_TABELA_PRECO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty

                End If

                ' CD_USUARIO records the creator and is set only on insert. CD_USUARIOAT and
                ' DT_ATUALIZACAO are overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                ' CD_FILIAL comes from ed_Filial, while CD_EMPRESA always comes from the session
                ' company.
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TABELA_PRECO").Value = txt_Tabela.Text
                .Fields("DS_CALCULO").Value = cmb_Calculo.Text
                ' CDbl parses using the current culture. Formata_Campos has already replaced
                ' non-numeric text with 0 and formatted both percentage boxes, which keeps this
                ' conversion on parseable text.
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                ' The three flag columns store the combo SelectedIndex, and Localizar assigns the
                ' stored value straight back to SelectedIndex. The order of the combo items
                ' therefore defines what each stored number means.
                .Fields("X_INTEGRACAO_PEDIDO_WEB").Value = cmb_Integracao_web.SelectedIndex
                .Fields("X_UTILIZAR_SERVICOS").Value = cmb_Utilizar_Servicos.SelectedIndex
                .Fields("PR_VARIACAO").Value = CDbl(txt_Pr_Variacao.Text)
                ' The timestamp comes from Busca_DataHora_Servidor, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex

                ' A failed Update jumps to the Catch, which cancels the pending edit.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The identity is read only after Update has inserted the row. lbl_Cod turns numeric
            ' here, so later saves update the row instead of inserting again.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_TABELA_PRECOS")

            ' The reload leaves the form in the same state as any search: buttons locked, audit
            ' labels refreshed, and the change log written against the previous snapshot.
            Codigo_Pesquisado = lbl_Cod.Text : Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            ' CancelUpdate is called only on an open recordset positioned on a row. This discards
            ' the field assignments so that the next Gravar does not inherit a half-edited record.
            If TbTabela.State = 1 AndAlso Not TbTabela.BOF AndAlso Not TbTabela.EOF Then TbTabela.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Obtém os dados da tabela preco para a empresa, Incluíndo dados da Empresa, Filial, Usuários.
    ''' </summary>
    ''' <returns>Query de consulta</returns>
    Private Function ObterTabelaPreco()
        ' Builds the query as a string, reading Codigo_Pesquisado when it runs. Localizar calls it
        ' before resetting that global to 0. The function has no declared return type, so the
        ' caller receives the string as Object.
        Dim query As New Text.StringBuilder

        ' Selects both DS_LOGIN (creator) and DS_LOGINAT (last updater). These come from two joins
        ' to TBL_USUARIOS, one aliased as TBL_USUARIOS_1.
        query.AppendLine("SELECT        dbo.TBL_TABELA_PRECOS.CD_TABELA_PRECO, dbo.TBL_TABELA_PRECOS.CD_USUARIO, dbo.TBL_TABELA_PRECOS.CD_USUARIOAT, dbo.TBL_TABELA_PRECOS.DS_TABELA_PRECO, ")
        query.AppendLine("                         dbo.TBL_TABELA_PRECOS.DT_CADASTRO, dbo.TBL_TABELA_PRECOS.DT_ATUALIZACAO, dbo.TBL_USUARIOS.DS_LOGIN, TBL_USUARIOS_1.DS_LOGIN AS DS_LOGINAT, ")
        query.AppendLine("                         dbo.TBL_TABELA_PRECOS.DS_CALCULO, dbo.TBL_TABELA_PRECOS.CD_EMPRESA, dbo.TBL_TABELA_PRECOS.CD_FILIAL, dbo.TBL_EMPRESAS.DS_EMPRESA, dbo.TBL_EMPRESAS_FILIAIS.DS_FILIAL, ")
        query.AppendLine("                         dbo.TBL_EMPRESAS.DS_LOGOMARCA, dbo.TBL_ENTIDADES.DS_EMAIL, dbo.TBL_ENTIDADES.NR_DDD, dbo.TBL_ENTIDADES.NR_TELEFONE, dbo.TBL_ENTIDADES.NR_FAX, ")
        query.AppendLine("                         dbo.TBL_ENTIDADES.NR_CPFCNPJ, dbo.TBL_ENTIDADES.DS_HOME_PAGE, dbo.TBL_TABELA_PRECOS.PR_DESCONTO, dbo.TBL_TABELA_PRECOS.X_INTEGRACAO_PEDIDO_WEB, ")
        query.AppendLine("                         dbo.TBL_TABELA_PRECOS.X_UTILIZAR_SERVICOS, dbo.TBL_TABELA_PRECOS.PR_VARIACAO, dbo.TBL_TABELA_PRECOS.X_ATIVO")
        ' The branch and entity are on the preserved-optional side of the RIGHT OUTER JOIN, and
        ' the company on the LEFT OUTER JOIN. The price table row is returned even when those are
        ' missing, and their columns come back Null. Both INNER JOINs to users require CD_USUARIO
        ' and CD_USUARIOAT to match existing users.
        query.AppendLine("FROM            dbo.TBL_ENTIDADES WITH (NOLOCK) INNER JOIN")
        query.AppendLine("                         dbo.TBL_EMPRESAS_FILIAIS WITH (NOLOCK) ON dbo.TBL_ENTIDADES.CD_ENTIDADE = dbo.TBL_EMPRESAS_FILIAIS.CD_ENTIDADE RIGHT OUTER JOIN")
        query.AppendLine("                         dbo.TBL_TABELA_PRECOS WITH (NOLOCK) INNER JOIN")
        query.AppendLine("                         dbo.TBL_USUARIOS WITH (NOLOCK) ON dbo.TBL_TABELA_PRECOS.CD_USUARIO = dbo.TBL_USUARIOS.CD_CODUSUARIO INNER JOIN")
        query.AppendLine("                         dbo.TBL_USUARIOS AS TBL_USUARIOS_1 WITH (NOLOCK) ON dbo.TBL_TABELA_PRECOS.CD_USUARIOAT = TBL_USUARIOS_1.CD_CODUSUARIO ON ")
        query.AppendLine("                         dbo.TBL_EMPRESAS_FILIAIS.CD_FILIAL = dbo.TBL_TABELA_PRECOS.CD_FILIAL LEFT OUTER JOIN")
        query.AppendLine("                         dbo.TBL_EMPRESAS WITH (NOLOCK) ON dbo.TBL_TABELA_PRECOS.CD_EMPRESA = dbo.TBL_EMPRESAS.CD_EMPRESA")
        ' The leading tabs are only whitespace. The filter is the numeric code taken from
        ' Codigo_Pesquisado, so a value of 0 would return no rows.
        query.AppendLine($"{vbTab}{vbTab}{vbTab}{vbTab}{vbTab}{vbTab}  WHERE TBL_TABELA_PRECOS.CD_TABELA_PRECO = {Codigo_Pesquisado}")
        Return query.ToString
    End Function

    ' ************************************************************************************************
    ' Rotina...: Localizar()
    ' Objetivo.: Rotina responsável pela localização de um registro específico
    ' ************************************************************************************************

    Private Sub Localizar()
        ' Codigo_Pesquisado is the only input. Callers set it before calling: search, Gravar,
        ' Cancelar, the copy, the items button, the code box and Shown.
        Try

            ' A code of 0 means no record was chosen, for example a search closed without a
            ' selection. The screen is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before the fields are filled. Any column skipped by the Null guards
            ' below keeps whatever Type_Cast left in its control.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbTabela
                ' TbTabela stays open on this query afterwards, so a following Gravar updates this
                ' row instead of opening a new recordset.
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                Dim SQL As String = ObterTabelaPreco()

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' The global is cleared right after use, so a later Shown event or search does not
                ' reload the same record by accident.
                Codigo_Pesquisado = 0 : SQL = String.Empty

                ' lbl_Cod is the key that Gravar, Excluir and the reports trust. txt_Codigo is
                ' overwritten too, so it shows the loaded code instead of the suggested one. If
                ' the code matches no row, this first field read fails at end of file and the
                ' error goes to Trata_Erros.
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then lbl_Cod.Text = .Fields("CD_TABELA_PRECO").Value
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then txt_Codigo.Text = .Fields("CD_TABELA_PRECO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                If IsNumeric(.Fields("PR_VARIACAO").Value) Then txt_Pr_Variacao.Text = .Fields("PR_VARIACAo").Value
                If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then txt_Tabela.Text = .Fields("DS_TABELA_PRECO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("DS_CALCULO").Value) Then cmb_Calculo.Text = .Fields("DS_CALCULO").Value

                ' Convert.ToInt32 throws on DBNull, so these three flag columns must hold values
                ' for a record to finish loading. Their numbers must also be valid indices of the
                ' corresponding combos.
                cmb_Integracao_web.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)
                cmb_Utilizar_Servicos.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZAR_SERVICOS").Value)
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The login names come from the two user joins. lbl_Filial receives the branch
                ' name from the outer join, and keeps its previous text when that join finds
                ' nothing.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
            End With

            ' Storing the focused control's text in txt_DescCampo makes that control's Validating
            ' handler see "no change" and skip its check when focus leaves.
            If ActiveControl IsNot Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If

            ' Case 4 locks the screen, sets the buttons from permissions and handles the
            ' change-log snapshots.
            Controla_Botoes(4) : Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotina...: Novo()
    ' Objetivo.: Rotina responsável inicializar os componentes da tela e colocá-la em modo de digitação
    ' ************************************************************************************************

    Private Sub Novo(ByVal Comando As Byte)
        ' Comando 0 is a user request: it respects btn_Novo and offers to save unsaved work.
        ' Comando 2 comes from Excluir and closes TbTabela. All values then reset the screen
        ' through Type_Cast and Controla_Botoes(1).
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled btn_Editar means unsaved work is on screen. Answering Yes runs
                ' Gravar, but the reset below happens regardless of whether Gravar saved anything.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)

                End If
            End If

            ' Closing TbTabela makes the next Gravar open the empty code-0 query instead of
            ' reusing the recordset left by Excluir.
            If Comando = 2 AndAlso TbTabela.State = ObjectStateEnum.adStateOpen Then TbTabela.Close()

            Type_Cast(Me) : Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotina...: Copiar_Registro()
    ' Objetivo.: Rotina responsável por copiar o registro atual
    ' *************************************************************************************************

    Private Sub Copiar_Registro()
        ' Duplicates the loaded table, header and items, through two INSERT…SELECT statements run
        ' directly on the connection. The screen then switches to the copy.
        Try

            ' Copying needs a stored source code in lbl_Cod. An unsaved screen is refused.
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo _
            Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            ' The header copy keeps the name, calculation, discount, flags and variation of the
            ' source. Creator, updater, company and branch are taken from the session, and both
            ' dates come from GETDATE(). X_ATIVO is not in the column list, so the copy does not
            ' take the source's value.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_TABELA_PRECOS (CD_USUARIO, CD_USUARIOAT, " &
                                 "CD_EMPRESA, CD_FILIAL, " &
                                 "DS_TABELA_PRECO, DT_CADASTRO, DT_ATUALIZACAO, " &
                                 "DS_CALCULO, PR_DESCONTO, " &
                                 "X_INTEGRACAO_PEDIDO_WEB, X_UTILIZAR_SERVICOS, PR_VARIACAO) " &
                                 "SELECT " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                 Codigo_Empresa & ", " & Codigo_Filial & ", " &
                                 "DS_TABELA_PRECO, GETDATE(), " &
                                 "GETDATE(), " &
                                 "DS_CALCULO, PR_DESCONTO, " &
                                 "X_INTEGRACAO_PEDIDO_WEB, X_UTILIZAR_SERVICOS, PR_VARIACAO FROM DBO.TBL_TABELA_PRECOS " &
                                 "WHERE (CD_TABELA_PRECO = " & lbl_Cod.Text & ")")

            ' Called between the two INSERTs. The result is both the parent code for the copied
            ' items and the record Localizar opens at the end.
            Codigo_Pesquisado = Busca_Identity("TBL_TABELA_PRECOS")

            ' Items keep their CD_ITEM and all price fields. Only the parent code, the user codes
            ' and the dates change. The source is still identified by lbl_Cod, which is unchanged
            ' until Localizar runs.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO, " &
                                      "CD_ITEM, CD_USUARIO, CD_USUARIOAT, " &
                                      "CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, " &
                                      "VL_UNITARIO, CD_MOEDA, CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_CUSTO, VL_MARGEM, " &
                                      "PR_COMISSAO, " &
                                      "DS_DESCONTO_ADICIONAL, VL_BASE_TABELA, DS_DESCONTO_PROMOCIONAL, VL_MINIMO) " &
                                      "SELECT " & Codigo_Pesquisado & ", " &
                                      "CD_ITEM, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                      "CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, GETDATE(), " &
                                      "GETDATE(), " &
                                      "VL_UNITARIO, CD_MOEDA, CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_CUSTO, VL_MARGEM, " &
                                      "PR_COMISSAO, " &
                                      "DS_DESCONTO_ADICIONAL, VL_BASE_TABELA, DS_DESCONTO_PROMOCIONAL, " &
                                      " VL_MINIMO FROM DBO.TBL_TABELA_PRECOS_ITENS " &
                                      "WHERE (CD_TABELA_PRECO = " & lbl_Cod.Text & ")")

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            ' Localizar consumes the new code, so lbl_Cod, txt_Codigo and the audit labels now
            ' show the copy.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotina...: Formata_Campos()
    ' Objetivo.: Rotina responsável pela formatação dos campos da tela
    ' ************************************************************************************************

    Private Sub Formata_Campos()
        ' Called by Controla_Botoes, Localizar, both percentage Validating handlers and the
        ' services combo. Each call normalises both percentage boxes, not just the one being
        ' edited.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Empty or non-numeric text becomes 0, so Gravar's CDbl always receives a number.
            If IsNumeric(txt_PrDesconto.Text) = False Then txt_PrDesconto.Text = 0
            If IsNumeric(txt_Pr_Variacao.Text) = False Then txt_Pr_Variacao.Text = 0

            ' The "Standard" format gives two decimals with culture separators. Example: "5"
            ' becomes 5.00 and 1234.5 becomes 1,234.50 under an en-US culture.
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            txt_Pr_Variacao.Text = Format(txt_Pr_Variacao.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotine..: FormClosed()
    ' Objetivo: Rotina de finalização e liberação do formulário da memória
    ' ************************************************************************************************

    Private Sub frm_Tabela_Precos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles MyBase.FormClosed
        ' Runs after the close has been allowed. It closes both recordsets before dropping them,
        ' then hands the form to Libera_Form.
        Try
            If TbTabela.State = ObjectStateEnum.adStateOpen Then TbTabela.Close()
            TbTabela = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotine..: FormClosing()
    ' Objetivo: Rotina responsável por verificar a gravação das informações, garantindo assim a integridade
    ' da informação antes de finalizar o formulário
    ' ************************************************************************************************

    Private Sub frm_Tabela_Precos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        ' The unsaved-data prompt is shown only to users with X_ALTERAR. For everyone else nothing
        ' here stops the close.
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                ' btn_Editar disabled means a new or edited record is still on screen.
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default answer, so pressing Enter keeps
                    ' the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       vbQuestion + vbYesNoCancel + vbDefaultButton3,
                                       My.Application.Info.Title)
                        ' Clearing ErrorProvider means the check at the end of this handler finds
                        ' no errors and lets the form close.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent itself is closing, the form is also disposed
                            ' here.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                        Case MsgBoxResult.Yes

                            ' If Gravar stops on validation errors, the check at the end of this
                            ' handler cancels the close and the user stays on the form.
                            Gravar(0)

                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                    End Select
                End If

                ' Also runs when no prompt was shown. Any outstanding error icon blocks closing
                ' even for a saved record.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina..: KeyDown
    ' Objetivo: Faz o controle das teclas de comando do menu, ou seja, com esta rotina o usuário não
    ' precisa acionar o menu com o mouse, já que todos os botões possuem teclas de atalho
    ' *************************************************************************************************

    Private Sub frm_Tabela_Precos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown
        ' Every toolbar button sends its key through SendKeys, so this handler is the single place
        ' where commands are carried out. Each branch acts only while Shift is not held.
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False : Novo(0) : If txt_Tabela.Enabled = True Then txt_Tabela.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False : Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Before opening the search, the user may save an edited existing record.
                ' Answering No clears the error icons, so the check below does not block the
                ' search.
                e.Handled = False

                If TbPermissoes("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        ' The save is offered only when Verifica_Localizar returns True for the
                        ' current lbl_Cod in TBL_TABELA_PRECOS.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TABELA_PRECOS", "CD_TABELA_PRECO", 0) = True Then

                            If MsgBox("Salvar Registro?", vbQuestion + vbDefaultButton2 + vbYesNo,
                                      My.Application.Info.Title) = vbYes Then Gravar(0) Else frm_Principal.ErrorProvider _
                            .Clear()

                        End If
                    End If
                End If

                ' Outstanding error icons stop the search, so the screen is not replaced while
                ' invalid data is shown.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome identifies this form to the search screen. Localizar then does nothing
                ' unless Codigo_Pesquisado is non-zero when the search returns.
                frm_Nome = Name
                Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
                Localizar() 'Apos informações da tela de pesquisa, o sistema chama rotina de localização

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False : Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False : Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                ' Focus moves to the name field before Cancelar reloads or resets the record.
                e.Handled = False : If txt_Tabela.Enabled = True Then txt_Tabela.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False : Informacao_Tabelas(Me, "TBL_TABELA_PRECOS", "SEL_TABELA_PRECOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                ' Close raises FormClosing, which may offer to save or cancel the close.
                e.Handled = False : Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: KeyPress
    ' Objetivo.: Rotina responsável por tratar os eventos de navegação do teclado
    ' *************************************************************************************************

    Private Sub frm_Tabela_Precos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles Me.KeyPress
        Try
            ' Enter_Tab handles keyboard navigation for every control on the form.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ************************************************************************************************
    ' Rotina...: Load
    ' Objetivo.: Rotina de carregamento do formulário
    ' ************************************************************************************************

    Private Sub frm_Tabela_Precos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: permissions are loaded before Novo(0), whose Controla_Botoes call
        ' reads TbPermissoes.
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            ' *********************************************
            ' Chamado da Função Dicas de Barras de Menu  **
            ' *********************************************
            Dicas_BarraMenu(Me, bar_Menu)

            ' *****************************************************
            ' * Carrega todas as imagens contidas em frm_Principal. *
            ' *****************************************************
            Carrega_Imagens()

            ' ************************************************************************
            ' * Chamada da rotina que define o campo focado na tela/formulário     *
            ' ************************************************************************
            Carrega_Configuracoes_Formulario(Me)

            ' ***************************************************************
            ' * Coloca o código feito para pintar os campos com Foco.      *
            ' ***************************************************************
            Cria_TxtFoco(Me)

            ' The connection and client cursor are set once here. Later Open calls in Gravar,
            ' Localizar and Excluir pass no connection and rely on these settings.
            With TbTabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The extra services-and-manoeuvres button is shown only when the session company's
            ' NR_TIPO_EMPRESA is "12". "0" is the fallback value when nothing is returned.
            If retornarValorConsulta(Of String)($"SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA =  {Codigo_Empresa}", "0") = "12" Then
                btnDetalhamentoServicosManobras.Visible = True
            End If

            ' With Comando 0 the btn_Novo and btn_Editar guards apply, as for a key press.
            Novo(0)
            ' cmb_Ativo starts at index 1 only here, after the first Novo. Later Novo calls in
            ' this class do not set it.
            cmb_Ativo.SelectedIndex = 1
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: txt_Tabela.GotFocus
    ' Objetivo.: Rotina responsável por mudar a cor do campo que recebeu foco
    ' *************************************************************************************************

    Private Sub txt_Tabela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela.GotFocus
        Try
            ' The last argument is 0 here and for the other text boxes. It is 1 for ed_Filial.
            ComFocus(Me, txt_Tabela, "Nome da Tabela.", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: txt_Tabela.KeyPress
    ' Objetivo.: Rotina responsável por tratar os eventos de navegação do teclado
    ' *************************************************************************************************

    Private Sub txt_Tabela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_Tabela.KeyPress
        ' Letras filters each typed character. The returned character replaces the one typed.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ' *************************************************************************************************
    ' Rotina...: txt_Tabela.Validating
    ' Objetivo.: Rotina responsável por saber se um determinado campo recebeu foco ou não
    ' *************************************************************************************************

    Private Sub txt_Tabela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Tabela.Validating
        Try

            ' Unchanged text, compared with what Localizar stored in txt_DescCampo, skips
            ' validation.
            If txt_Tabela.Text = txt_DescCampo Then Exit Sub

            ' An empty name sets the error icon. e.Cancel is not set, so focus can still leave,
            ' and Gravar later blocks the save.
            If Trim(txt_Tabela.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "O Nome da Tabela é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' An empty message clears the icon for this field.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "", ErrorIconAlignment.MiddleLeft)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    '           B O T Õ E S   D A   B A R R A   D E   M E N U   D A   T E L A  
    ' *************************************************************************************************

    ' ************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para rotina Novo_Registro() onde o forumlario será preparado para novo cadastro
    ' *************************************************************************************************

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' The button sends its configured shortcut key instead of calling Novo.
            ' Busca_Descricao_Tecla converts the Cd_ code into SendKeys syntax, and KeyDown
            ' handles it with the same guards as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para rotina Alterar_Registro() onde o forumlario será preparado para alteração
    ' das informações carregadas
    ' ************************************************************************************************

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para rotina Excluir_Registro onde o forumlario entrará em modo de exclusão da
    ' informação que está carregada na tela
    ' *************************************************************************************************

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ***********************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para rotina Pesquisar_Registro(), onde a mesma fará a chamada da tela de pesquisa
    ' ********************************************************************************************************

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it names this form when the search
            ' runs.
            frm_Chamou = Name : SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' ***********************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para rotina Gravar_Registro() onde a mesma fará as validações dos campos e gravará as
    ' informações no BD.
    ' ***********************************************************************************************************

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para rotina Cancelar_Registro() onde o mesmo possibilitará ao usuário cancelar
    ' suas alterações não gravadas, ou seja, o usuário escolhe um registro para alteração e no meio
    ' do processo percebe que mó gora não quer alterar mais nada, então ele desfaz as alterações feita
    ' anteriormente
    ' *************************************************************************************************

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Envia para Menu Ajuda onde o mesmo vai chamar o a tela responsável pela ajuda
    ' Attention: Observe que a rotina não foi implementada, podendo ser feito sobre demanda.
    ' *************************************************************************************************

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' KeyDown has no branch for Cd_Ajuda, so this form does not act on the key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Ativa a tela responsável por mostrar informações sobre as tabelas.
    ' *************************************************************************************************

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Click
    ' Objetivo.: Encerra o formulário e fecha a janela
    ' *************************************************************************************************

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: Changed
    ' Objetivo.: Rotina reponsável por eventos relacionados a mudança de conteudo do campo de texto
    ' *************************************************************************************************

    Private Sub txt_Tabela_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tabela.TextChanged
        ' .:: DESABILITADO POIS O btn_Salvar está sincronizado direto com o VALIDATING do Campo.
    End Sub

    ' *************************************************************************************************
    ' Rotina...: frm_.Shown
    ' Objetivo.: Rotina reponsável por eventos relacionados a mudança de conteudo do campo de texto
    ' devido ao implemento do codeblock, sendo que neste softwre as rotinas de pesquisas foram 
    ' integradas com as rotinas dos  cadastros.
    ' *************************************************************************************************

    Private Sub frm_Tabela_Precos_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try

            ' frm_Nome is set by the caller. "CHAMOU_CADASTRO" means this form was opened to
            ' display a specific record.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar() ' Deve ser ativado após abertura da tela de cadastro.
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ' *************************************************************************************************
    ' Rotina...: txt_Tabela.LostFocus
    ' Objetivo.: Rotina responsável por saber se um determinado campo perdeu foco ou não
    ' *************************************************************************************************

    Private Sub txt_Tabela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela.LostFocus
        Try
            ' SemFocus is the counterpart of the ComFocus call in the GotFocus handler.
            SemFocus(Me, txt_Tabela, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Itens_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Detalhamento_Itens.Click
        ' The items screen needs a stored header code. An unsaved header is saved first, and an
        ' edited one may be saved, with the same rules as Relatorio(0).
        Try
            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)
                ' If Gravar saved nothing, lbl_Cod is still non-numeric and the items screen is
                ' not opened.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                If TbPermissoes("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo,
                                  My.Application.Info.Title) = vbYes Then Gravar(0)

                    End If
                End If
            End If

            ' Centra_Detalhamento is called with 0 to open the items form.
            Centra_Detalhamento(frm_Tabela_Precos_Itens, 0)
            ' After Centra_Detalhamento returns, the header is reloaded from lbl_Cod, so the
            ' screen shows the current database state and the buttons are locked again.
            Codigo_Pesquisado = lbl_Cod.Text : Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Copiar.Click
        ' No try block is needed here because Copiar_Registro handles its own errors.
        Copiar_Registro()
    End Sub

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_PrDesconto.KeyPress
        ' NumerosD receives the key code and the active control's current text, and returns the
        ' character to keep. The conversion back to Char replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txt_PrDesconto.Validating
        ' Formats both percentage boxes, not only the discount.
        Formata_Campos()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) _
    Handles btn_Historico_Alteracoes.Click

        ' The change history exists only for stored records, so the button does nothing until
        ' lbl_Cod is numeric.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Name
            ' frm_Nome tells the log search which form's history to show.
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub btn_ManutencaoDaTabela_Click(sender As Object, e As EventArgs) _
    Handles btn_ManutencaoDaTabela.Click
        frm_Nome = Name
        ' frm_Nome is set before the maintenance screen opens as an MDI child of frm_Principal.
        CentraMDIFilho(frm_Principal, frm_Tabela_Precos_Manutencao, 1)
    End Sub

    Private Sub btn_Imprimir_TabelaAtual_Click(sender As Object, e As EventArgs) _
    Handles btn_Imprimir_TabelaAtual.Click

        ' This guard means Relatorio(0)'s own save-before-print path is not reached from this
        ' button on an unsaved screen.
        If IsNumeric(lbl_Cod.Text) Then
            Relatorio(0)
        End If

    End Sub

    Private Sub btn_Imprimir_TodasAsTabelas_Click(sender As Object, e As EventArgs) _
    Handles btn_Imprimir_TodasAsTabelas.Click
        ' The all-tables layout is printed regardless of the loaded record.
        Relatorio(1)
    End Sub

    Private Sub btn_ImprimirTodasAsTabelasDePreçosPorFormaDePagamento_Click(sender As Object, e As EventArgs) _
    Handles btn_ImprimirTodasAsTabelasDePreçosPorFormaDePagamento.Click
        ' Comando 2 falls into Relatorio's final Else, the per-payment-form layout.
        Relatorio(2)
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ' The last argument is 1 here but 0 for the text boxes.
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles ed_Filial.KeyPress
        ' Numeros filters each key the same way as the code box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pr_Variacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_Pr_Variacao.GotFocus
        ComFocus(Me, txt_Pr_Variacao, "Percentual de Variação.", 0)
    End Sub

    Private Sub txt_Pr_Variacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_Pr_Variacao.KeyPress

        ' The minus sign bypasses NumerosD so a negative variation can be typed. Formata_Campos
        ' resets any result that is not numeric to 0.
        If e.KeyChar <> "-" Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        End If

    End Sub

    Private Sub txt_Pr_Variacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txt_Pr_Variacao.LostFocus
        SemFocus(Me, txt_Pr_Variacao, 1)
    End Sub

    Private Sub txt_Pr_Variacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Pr_Variacao.Validating
        ' Formats both percentage boxes, as in the discount handler.
        Formata_Campos()
    End Sub

    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles ed_Filial.Validating
        ' Looks up the branch name for the typed code within the session company. Controla_Botoes
        ' also calls it directly after setting the session branch.
        Try

            ' Emptiness is checked before the txt_DescCampo comparison, so a blank branch is
            ' always flagged, even when the field was not changed.
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Unchanged text skips the database lookup.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset : Dim SQL As String

                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is restricted to the session company, so a branch code that
                    ' belongs to another company is reported as not found.
                    SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, SQL)
                    SQL = String.Empty

                    ' An unknown code sets the error icon and keeps focus in the field through
                    ' e.Cancel. When Controla_Botoes calls this handler directly, that flag is not
                    ' read.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código",
                                      ErrorIconAlignment.MiddleLeft) : e.Cancel = True

                    Else
                        ' On success the label receives the branch name and the error icon is
                        ' cleared.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The local recordset is closed here. It is left open if an exception is
                    ' raised inside the With block.
                    .Close() : Tb = Nothing
                End With

            Else
                ' Non-numeric text clears the label and flags the field, but unlike the not-found
                ' case focus is allowed to leave.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome identifies this form to the branch search screen.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txt_Codigo.Validating

        Try
            ' Unchanged text, or a form that Verifica_Formulario_Ativo does not accept, skips the
            ' lookup.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub

            ' Only numeric input is looked up. Empty or other text is left as typed and nothing is
            ' loaded.
            If IsNumeric(txt_Codigo.Text) Then
                Dim Tb As New ADODB.Recordset : Dim SQL As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE (CD_TABELA_PRECO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, SQL)
                    SQL = String.Empty

                    ' The code exists, so Localizar loads it. The locked state and change-log
                    ' baseline follow from that load.
                    If .RecordCount > 0 Then

                        Codigo_Pesquisado = .Fields("CD_TABELA_PRECO").Value
                        Localizar() ' Rotina responsável pela localização de um registro específico

                    Else

                        ' The code box only searches. A missing code clears the box and starts a
                        ' new record; Novo(0) may first offer to save unsaved work.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                        If txt_Tabela.Enabled = True Then txt_Tabela.Focus()
                        txt_Codigo.Text = ""
                        Novo(0)

                    End If

                    .Close()
                    Tb = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Function Get_Tabelas_Preco_Vinculadas() As Boolean
        ' Returns True only when txt_Codigo is numeric and no referencing row is found. The Catch
        ' has no Return, so an exception yields False and Excluir stops.
        Try

            ' A non-numeric code returns False without a message, which also stops Excluir.
            If IsNumeric(txt_Codigo.Text) = False Then Return False

            Dim Vl_Boleano As Boolean = True

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Tabela de Preço Utilizada/Vinculada."
            Application.DoEvents()

            ' The branch, entity and default-data checks are limited to the session branch or
            ' company. The remaining checks count references in any company.
            If Busca_Count("TBL_EMPRESAS_FILIAIS", "CD_TABELA_PRECO = " & txt_Codigo.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa) > 0 _
            Then Vl_Boleano = False

            If Busca_Count("TBL_ENTIDADES", "CD_TABELA_PRECO = " & txt_Codigo.Text & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then Vl_Boleano = False

            If Busca_Count("TBL_ENTIDADES_DADOS_PADROES", "CD_TABELA_PRECO = " & txt_Codigo.Text & " AND CD_EMPRESA = " & Codigo_Empresa) > 0 _
            Then Vl_Boleano = False

            ' Every count runs even after one has found a reference. Only the final value of
            ' Vl_Boleano is used.
            If Busca_Count("TBL_ENTIDADES_TABELA_PRECOS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False

            If Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_ORDEM_SERVICO_ITENS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_ORDEM_SERVICO_SERVICOS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_PDV_PRE_VENDA_ITENS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_PEDIDOS_ITENS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False
            If Busca_Count("TBL_PEDIDOS_SERVICOS", "CD_TABELA_PRECO = " & txt_Codigo.Text) > 0 Then Vl_Boleano = False


            ' A single message covers all referencing tables. The caller is not told which table
            ' holds the reference.
            If Vl_Boleano = False Then

                MsgBox("ATENÇÃO!" & ControlChars.CrLf &
                       "NÃO É POSSÍVEL EXCLUIR A TABELA DE PREÇO POR QUE A MESMA ESTÁ SENDO UTILIZADA/VINCULADA.",
                       vbExclamation, My.Application.Info.Title)

                Return Vl_Boleano

            End If

            Return Vl_Boleano

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub cmb_Utilizar_Servicos_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_Utilizar_Servicos.KeyDown

        ' Enter on the last combo formats the percentages and offers to save. Gravar still applies
        ' its btn_Salvar guard and validation.
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
        End If
    End Sub
    Private Sub btnDetalhamentoServicosManobras_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoServicosManobras.Click
        ' An enabled btn_Salvar means the header is new or being edited. The detail screen needs a
        ' stored header.
        If btn_Salvar.Enabled Then
            MsgBox("Salve a tabela de preço para acessar o detalhamento", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return
        End If

        ' Index 0 is the "no services" choice, per the message. The same index is what Gravar
        ' stores in X_UTILIZAR_SERVICOS.
        If cmb_Utilizar_Servicos.SelectedIndex = 0 Then
            MsgBox("tabela de preço não utiliza serviços!!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return
        End If
        ' txt_Codigo holds the loaded code here, because Localizar copies CD_TABELA_PRECO into it.
        Centra_Detalhamento(New frmTabelaPrecosPraticagemManobra(txt_Codigo.Text), 0)
    End Sub
End Class
