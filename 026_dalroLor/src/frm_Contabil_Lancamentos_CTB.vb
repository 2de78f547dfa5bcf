' Maintains manually entered accounting entries in TBL_CONTABIL_LANCAMENTOS_CTB. Every entry saved
' here is given origin 99, the opening-balance type, and is kept in an ADODB recordset on the
' shared connection. Toolbar clicks only send the shortcut key configured for each action, so all
' actions pass through the form's KeyDown handler, which calls Novo, Gravar, Localizar, Alterar,
' Excluir, Cancelar or Relatorio. Controla_Botoes sets field and button state for each mode from
' the permissions recordset loaded at Load, and in its save/cancel mode it compares screen
' snapshots to write a change log. Localizar reloads a row by CD_ID from the
' SEL_CONTABIL_LANCAMENTOS_CTB view, fills the screen, and then appends extra history text through
' MontarInformacaoHistorico. Field Validating handlers look up descriptions for branch, account,
' history and entity codes and set errors on the shared ErrorProvider that Gravar checks before
' writing.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial.Repositorio
''' <summary>
''' This class reads and writes several values that it does not declare, such as Codigo_Pesquisado,
''' frm_Nome, frm_Chamou and txt_DescCampo, so other forms can change them between calls. For
''' example, Localizar reads Codigo_Pesquisado right after the search form opened by Centra_Pesquisa
''' returns.
''' </summary>
Public Class frm_Contabil_Lancamentos_CTB
    ''' <summary>
    ''' Holds the entry being viewed or edited. Localizar opens it on the SEL view filtered by
    ''' CD_ID, and Gravar opens it on the table only when it is closed. When Localizar has left it
    ''' open, Gravar writes into that current row, so saving an edit depends on the recordset
    ''' staying open between the load and the save.
    ''' </summary>
    Private TbContabil_Lancamentos_CTB As New Recordset
    ''' <summary>
    ''' Gets a connection and client cursor at Load, and is closed and released at FormClosed
    ''' together with the other two recordsets.
    ''' </summary>
    Private TbContabil_Lancamentos_CTB_Total As New Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario at Load. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields are
    ''' read by Controla_Botoes, the search key in KeyDown, and FormClosing, so it must be open
    ''' before Novo(0) runs during Load.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Set to True by every TextChanged on the value field, including changes made by
    ''' Formata_Campos and Localizar. It is reset only at Load and when Controla_Botoes enters edit
    ''' mode.
    ''' </summary>
    Private X_Alterou_Valores As Boolean

    ''' <summary>
    ''' Snapshot of the screen values taken by Carrega_Vetor_Dados_Tela in Controla_Botoes(4). A
    ''' one-element array is the "no baseline yet" state that Controla_Botoes(1) restores with
    ''' ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    ''' <summary>
    ''' Baseline that the current snapshot is compared against when the change log is written. While
    ''' it has only one element, no log is written, so the first save of a new entry produces no log
    ''' rows.
    ''' </summary>
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Replaced on every MontarInformacaoHistorico call by the configuration found for the current
    ''' history code. It can become Nothing, in which case no extra history text is built.
    ''' </summary>
    Dim configuracaoHistorico As New ConfiguracaoHistoricoContabil
    ''' <summary>
    ''' Created in Load from the shared base repository instance. MontarInformacaoHistorico uses it
    ''' to read the history row and the source notes for origins 1, 30, 31 and 32.
    ''' </summary>
    Private _repositorioContabilidade As ContabilidadeRepositorio
    ''' <summary>
    ''' cdOrigem is the origin of the last loaded entry (99 when the column is null) and is passed
    ''' to BuscarChequeLancamento. idLancamento keeps the CD_ID being loaded, because Localizar sets
    ''' Codigo_Pesquisado back to 0 after opening the recordset.
    ''' </summary>
    Dim cdOrigem As Integer = 0, idLancamento As Integer = 0

    ''' <summary>
    ''' Queries the permissions view for this form name and the current user into TbPermissoes, then
    ''' appends a read-only suffix to the title when include, delete and alter are all False. The
    ''' function returns no assigned value, so callers get the default Byte value.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking query runs. The same
            ' status-then-DoEvents pair appears before each slow step in the class.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The filter on DS_NOMEFORM uses Me.Name, so permissions are kept per form and per
                ' user code, and renaming the form would change which permission row is found.
                Dim X_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                      "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, X_Sql)

                X_Sql = String.Empty

                'VERIFICA SE O USUÁRIO POSSUI TODAS AS PERMISSÕES PARA ESTE FORMULÁRIO CASO NÃO POSSUA TODAS, INFORMA QUE SÓ ELE PODERÁ VISUALIZAR AS INFOMAÇÕES
                If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            ' Each method in the class catches exceptions and passes the message plus its own name
            ' to Trata_Erros, so errors do not reach the caller. Callers such as Novo therefore
            ' check button state after Gravar rather than relying on an exception.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed index from the main form's shared image list. Reordering that
    ''' list changes which icon each button shows here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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

            btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the origin label from a code. The String parameter is compared to Integer cases, so VB
    ''' converts it to a number: "30" matches Case 30, and a non-numeric value raises a conversion
    ''' error that the Catch reports. Unknown codes leave the label unchanged. Alterar reads the
    ''' first two characters of this label and MontarInformacaoHistorico parses the text before the
    ''' first space, so every label must start with the code followed by a space.
    ''' </summary>
    Private Sub Verifica_Origem(ByVal Cod_Origem As String)
        Try
            Select Case Cod_Origem
                Case 1
                    lbl_Origem.Text = "1 - NOTAS DE VENDAS"
                Case 2
                    lbl_Origem.Text = "2 - FINANCEIRO : SAIDAS VIA LANCAMENTOS DIARIOS"
                Case 3
                    lbl_Origem.Text = "3 - FINANCEIRO : ENTRADAS VIA LANCAMENTOS DIARIOS"
                Case 4
                    lbl_Origem.Text = "4 - FINANCEIRO TRANSFERENCIAS ENTRE CONTAS CORRENTES"
                Case 5
                    lbl_Origem.Text = "5 - SAIDAS VIA BAIXA DO CONTAS A PAGAR"
                Case 6
                    lbl_Origem.Text = "6 - ENTRADAS VIA BAIXA DO CONTAS A RECEBER"
                Case 7
                    lbl_Origem.Text = "7 - ENTRADAS PELO LANCAMENTO CABECALHO CONTAS A RECEBER"
                Case 8
                    lbl_Origem.Text = "8 - SAIDAS PELO LANCAMENTO CABECALHO CONTAS A PAGAR"
                Case 9
                    lbl_Origem.Text = "9 - ENTRADAS VIA BAIXA DO CONTAS A RECEBER NF FATURAMENTO"
                Case 51
                    lbl_Origem.Text = "51 - REQUISIÇÃO CONTABILIZAÇÃO"
                Case 30
                    lbl_Origem.Text = "30 - NOTAS DE ENTRADA COMPRAS"
                Case 31
                    lbl_Origem.Text = "31 - OUTRAS NOTAS ENTRADA"
                Case 32
                    lbl_Origem.Text = "32 - OUTRAS NOTAS SAIDA"
                Case 98
                    lbl_Origem.Text = "98 - JUROS DIFERENCAO BOLETOS AGRUPADOS"
                Case 99
                    lbl_Origem.Text = "99 - IMPLANTACAO SALDO INICIAL"
                Case 200
                    lbl_Origem.Text = "200 - CONHECIMENTO DE TRANSPORTE - CTE"
                Case 201
                    lbl_Origem.Text = "201 - ORDEM DE PRODUÇÃO"

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 is a new entry, 3 is edit, and 4 is after a load, save
    ''' or cancel. Other values only update the status text. A user with none of the three
    ''' permissions always gets disabled fields and buttons, whatever mode is requested.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' All three flags False means read-only. This branch runs instead of the mode switch,
            ' so no snapshot or change log is handled for such users.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'CONTROLA BOTÕES PARA "NOVO"

                        'VERIFICA SE O USUÁRIO POSSUI PERMISSÃO PARA INCLUIR NESTE FORMULÁRIO.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Delete is enabled on a new, unsaved entry because Excluir treats a
                            ' non-numeric lbl_ID as "cancel this registration" and only asks for
                            ' confirmation before resetting the screen.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resets both snapshots to the one-element state, so the next
                        ' Controla_Botoes(4) after saving this new entry sets a baseline instead
                        ' of logging a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'LOCALIZA CODIGO DA FILIAL.
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ' Defaults the branch to the logged-in branch. The Validating handler is
                        ' then called directly to fill lbl_Filial; with a fresh CancelEventArgs
                        ' its Cancel flag cannot hold focus.
                        txt_Filial.Text = Codigo_Filial
                        Call txt_Filial_Validating(Me, New CancelEventArgs)

                        Call Formata_Campos()

                        ' New entries always show origin 99, which matches the CD_ORIGEM value
                        ' that Gravar writes, so Alterar will allow them to be edited after they
                        ' are saved.
                        lbl_Origem.Text = "99 - IMPLANTACAO SALDO INICIAL"
                        ' The launch date starts at the server's date/time value rather than the
                        ' local clock.
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'CONTROLA BOTÕES PARA "ALTERAR"

                        ' Without X_ALTERAR, mode 3 changes nothing, so the form stays in its read
                        ' state.
                        If TbPermissoes("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                            ' Clears the value-change flag at the start of each edit, so it only
                            ' reflects changes made after this point (and any reformatting that
                            ' fires TextChanged).
                            X_Alterou_Valores = False
                        End If

                    ' Runs after Localizar on both load and save. It locks the fields, allows New
                    ' and Edit according to permissions, and records the change log.
                    Case 4  'CONTROLA BOTÕES PARA "SALVAR OU CANCELAR"
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        'ATUALIZA/GRAVA DADOS NO LOGDE ALTERACOES O VETOR ANTERIOR COM OS DADOS ALTERADOS
                        'DEPOIS ATUALIZA O VETOR ANTERIOR COM O ATUAL PARA CONTROLE
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A log is written only when the earlier capture had more than one
                        ' element. For example, after Novo, saving runs Localizar and then this
                        ' mode with a one-element baseline, so nothing is logged. The next
                        ' edit-and-save compares against the full snapshot taken then and logs it
                        ' under lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_LANCAMENTOS_CTB", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigns the same array reference, so the capture just taken becomes the
                        ' baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the print configuration form, then the report, through helpers. The global
    ''' Ds_Formula_Relatorio must be set before Centra_Relatorio, and its filter CD_LANCAMENTO &gt;
    ''' 0 selects all entries, not only the one on screen.
    ''' </summary>
    Private Sub Relatorio()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_CONTABIL_LANCAMENTOS_CTB.CD_LANCAMENTO} > 0"

            Call Centra_Relatorio("rel_Contabil_Lancamentos_Contabeis.lay", "LançamentoS CONTÁBEIS.", "Relatório de Lançamentos Contábeis", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only if Edit is enabled, the accounting/fiscal period check returns False
    ''' (a True result stops the edit), and the origin label starts with "99". For example, "99 -
    ''' IMPLANTACAO SALDO INICIAL" passes, while "201 - ORDEM DE PRODUÇÃO" gives "20" and is refused
    ''' with a message.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub
            ' Only the first two characters are compared, so the label's code must stay at its
            ' start for this test to work.
            If Mid(lbl_Origem.Text, 1, 2) <> "99" Then
                MsgBox("Origem do Documento foi não Permite Alterações.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Else
                Call Controla_Botoes(3)

                If txt_Filial.Enabled Then
                    txt_Filial.Focus()
                End If

                frm_Principal.st_Status.Text = "Pronto."

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved entry (numeric lbl_ID), this reloads the row from the database, dropping unsaved
    ''' edits. Otherwise it runs Type_Cast and returns to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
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
    ''' For a saved entry, this asks for confirmation and deletes the table row by CD_ID. For an
    ''' unsaved one, it asks whether to cancel the registration. Both paths end in Novo(2). Closed
    ''' periods stop the delete through the period check.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                ' The delete is keyed on CD_ID (the identity shown in lbl_ID), while the message
                ' shows CD_LANCAMENTO from lbl_Cod.
                Call Deleta_Dados("TBL_CONTABIL_LANCAMENTOS_CTB", "(CD_ID = " & lbl_ID.Text & ")")

                Call Loading_Fim(False)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Mode 2 skips the save prompt in Novo and closes the recordset, so the next Gravar
            ' opens a fresh recordset and adds a row instead of editing the deleted one.
            Call Novo(2)

            If txt_Filial.Enabled Then
                txt_Filial.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then adds or updates the row and reloads it through Localizar. The reload leads
    ''' to Controla_Botoes(4), which disables Save, so Novo and FormClosing can tell whether the
    ''' save finished by checking btn_Salvar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' The queued TAB, processed by the DoEvents that follows, moves focus off the current
            ' field so that field's Validating runs and sets or clears its error before the checks
            ' below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Documento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The text is converted to a number for the comparison. Formata_Campos keeps the field
            ' in a numeric format, so a value such as 0.00 fails the check and sets the error.
            If txt_VlLancamento.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlLancamento, "O Valor Título deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A True result from the period check stops the save before any field errors are
            ' reported.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) Then Exit Sub

            ' Any error icon still set, whether from these checks or from an earlier Validating
            ' handler, blocks the save and moves focus to the first error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbContabil_Lancamentos_CTB

                ' State 0 means closed, which happens after Novo(2) or when nothing has been
                ' loaded yet. The filter CD_ID = 0 gives a recordset with the table's columns,
                ' where AddNew creates the new row.
                If .State = 0 Then

                    Dim X_Sql As String = "SELECT * FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ID = 0)"

                    .Open(X_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                    X_Sql = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new entry. Otherwise the fields below overwrite
                ' the current row that Localizar loaded.
                If Not IsNumeric(lbl_Cod.Text) Then
                    'GRAVA DADOS NA TABELA
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The next entry number comes from Busca_MaxItem over the whole table and is
                    ' computed at save time, not when the screen was opened.
                    .Fields("CD_LANCAMENTO").Value = Busca_MaxItem("CD_LANCAMENTO", "TBL_CONTABIL_LANCAMENTOS_CTB", "")
                End If
                ' Saved entries are always origin 99, with parcel and parcel item both fixed to 1,
                ' and the updating user is set on both insert and edit.
                .Fields("CD_ORIGEM").Value = "99"
                .Fields("NR_PARCELA").Value = "1"
                .Fields("CD_ITEM_PARCELA").Value = "1"
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text

                ' Optional codes are stored as NULL when the field is not numeric. For example, an
                ' empty history field gives CD_HISTORICO NULL, and Localizar then leaves that
                ' field as Type_Cast set it.
                If IsNumeric(txt_Conta_Credito.Text) Then
                    .Fields("CD_CONTA_CREDITO").Value = txt_Conta_Credito.Text
                Else
                    .Fields("CD_CONTA_CREDITO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_Debito.Text) Then
                    .Fields("CD_CONTA_DEBITO").Value = txt_Conta_Debito.Text
                Else
                    .Fields("CD_CONTA_DEBITO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico.Text) Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Entidade.Text) Then
                    .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                Else
                    .Fields("CD_ENTIDADE").Value = DBNull.Value
                End If

                .Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
                .Fields("DS_TEXTO").Value = "Implantacao de Saldo"
                ' CDbl converts the formatted text back to a number for the VL_LANCAMENTO column.
                .Fields("VL_LANCAMENTO").Value = CDbl(txt_VlLancamento.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's CD_ID is read through Busca_Identity right after Update. The reload
            ' through Localizar then fills descriptions, user names and dates from the view, and
            ' calls Controla_Botoes(4).
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_CONTABIL_LANCAMENTOS_CTB")
            End If

            Codigo_Pesquisado = lbl_ID.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, the pending change is cancelled only when the recordset is open and on a
            ' row, so a closed or empty recordset is not touched.
            If TbContabil_Lancamentos_CTB.State = 1 AndAlso Not TbContabil_Lancamentos_CTB.BOF AndAlso Not TbContabil_Lancamentos_CTB.EOF Then TbContabil_Lancamentos_CTB.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the entry whose CD_ID is in Codigo_Pesquisado; a value of 0 means nothing to load.
    ''' Fields are filled only when their column holds a usable value; otherwise they keep the state
    ''' Type_Cast left. The method ends by building the history text and switching to mode 4.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            ' Kept before Codigo_Pesquisado is reset, because MontarInformacaoHistorico needs this
            ' ID after the recordset is opened.
            idLancamento = Codigo_Pesquisado
            If TbContabil_Lancamentos_CTB Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbContabil_Lancamentos_CTB

                ' The recordset is closed first because ADO raises an error when Open is called on
                ' a Recordset that is already open.
                If .State = 1 Then .Close()

                Dim X_Sql As String = "SELECT * FROM DBO.SEL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(X_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)

                ' Resetting to 0 means a later call from Shown or Load finds nothing to load, so
                ' when both run, only the first one reloads.
                Codigo_Pesquisado = 0

                X_Sql = String.Empty

                ' With no matching row, the method locks the screen in mode 4 and returns without
                ' building history text or setting cdOrigem.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    ' The IsNumeric, IsDate and IsDBNull checks keep Null columns from being
                    ' assigned to the Text properties.
                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_ID").Value) Then
                        lbl_ID.Text = TbContabil_Lancamentos_CTB.Fields("CD_ID").Value
                    End If
                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_LANCAMENTO").Value) Then
                        lbl_Cod.Text = TbContabil_Lancamentos_CTB.Fields("CD_LANCAMENTO").Value
                    End If

                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_FILIAL").Value) Then
                        txt_Filial.Text = TbContabil_Lancamentos_CTB.Fields("CD_FILIAL").Value
                    End If

                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_CONTA_CREDITO").Value) Then
                        txt_Conta_Credito.Text = TbContabil_Lancamentos_CTB.Fields("CD_CONTA_CREDITO").Value
                    End If

                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_CONTA_DEBITO").Value) Then
                        txt_Conta_Debito.Text = TbContabil_Lancamentos_CTB.Fields("CD_CONTA_DEBITO").Value
                    End If

                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_HISTORICO").Value) Then
                        txt_Historico.Text = TbContabil_Lancamentos_CTB.Fields("CD_HISTORICO").Value
                    End If
                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("CD_ENTIDADE").Value) Then
                        txt_Entidade.Text = TbContabil_Lancamentos_CTB.Fields("CD_ENTIDADE").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("NR_DOCUMENTO").Value) Then
                        txt_Documento.Text = TbContabil_Lancamentos_CTB.Fields("NR_DOCUMENTO").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_COMPLEMENTO").Value) Then
                        txt_Complemento.Text = TbContabil_Lancamentos_CTB.Fields("DS_COMPLEMENTO").Value
                    End If

                    If IsDate(TbContabil_Lancamentos_CTB.Fields("DT_LANCAMENTO").Value) Then
                        txt_DtLancamento.Text = TbContabil_Lancamentos_CTB.Fields("DT_LANCAMENTO").Value
                    End If

                    If IsDate(TbContabil_Lancamentos_CTB.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = TbContabil_Lancamentos_CTB.Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(TbContabil_Lancamentos_CTB.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = TbContabil_Lancamentos_CTB.Fields("DT_ATUALIZACAO").Value
                    End If

                    If IsNumeric(TbContabil_Lancamentos_CTB.Fields("VL_LANCAMENTO").Value) Then
                        txt_VlLancamento.Text = TbContabil_Lancamentos_CTB.Fields("VL_LANCAMENTO").Value
                    End If

                    ' A null origin is treated as 99, which makes the entry editable in Alterar
                    ' and gives BuscarChequeLancamento no origin to search.
                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("CD_ORIGEM").Value) Then
                        Verifica_Origem(TbContabil_Lancamentos_CTB.Fields("CD_ORIGEM").Value)
                        cdOrigem = TbContabil_Lancamentos_CTB.Fields("CD_ORIGEM").Value
                    Else
                        Verifica_Origem("99")
                        cdOrigem = 99
                    End If


                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = TbContabil_Lancamentos_CTB.Fields("DS_LOGIN").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = TbContabil_Lancamentos_CTB.Fields("DS_LOGINAT").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_FILIAL").Value) Then
                        lbl_Filial.Text = TbContabil_Lancamentos_CTB.Fields("DS_FILIAL").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_CONTA_CREDITO").Value) Then
                        lbl_Conta_Credito.Text = TbContabil_Lancamentos_CTB.Fields("DS_CONTA_CREDITO").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_CONTA_DEBITO").Value) Then
                        lbl_Conta_Debito.Text = TbContabil_Lancamentos_CTB.Fields("DS_CONTA_DEBITO").Value
                    End If

                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_HISTORICO").Value) Then
                        lbl_Historico.Text = TbContabil_Lancamentos_CTB.Fields("DS_HISTORICO").Value
                    End If
                    If Not IsDBNull(TbContabil_Lancamentos_CTB.Fields("DS_ENTIDADE").Value) Then
                        lbl_Entidade.Text = TbContabil_Lancamentos_CTB.Fields("DS_ENTIDADE").Value
                    End If
                End If
            End With
            Call Loading_Fim(False)
            ' Must run after lbl_Cod, txt_Historico, lbl_Origem and lbl_Historico are filled,
            ' because it reads them and only appends to lbl_Historico.
            Call MontarInformacaoHistorico(idLancamento)
            ' When the form was not opened from another cadastro, the focused control's text is
            ' stored in txt_DescCampo. Several Validating handlers skip their lookup when their
            ' text equals that value.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen for a new entry. Mode 0, used by the key and by Load, requires New to be
    ''' enabled and offers to save an open new or edited entry first. Mode 2, used after Excluir,
    ''' skips the prompt and closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                ' Edit being disabled means the form is in new or edit mode, since Controla_Botoes
                ' 1 and 3 both disable it.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Save still enabled means Gravar did not reach Localizar and mode 4, so
                        ' the reset stops and the user's unsaved data stays on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then

                With TbContabil_Lancamentos_CTB
                    ' Closing makes the next Gravar open the empty recordset and add a new row.
                    If .State = 1 Then .Close()
                End With
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the value field always hold a number: a non-numeric entry becomes 0. The "Standard"
    ''' named format adds thousands grouping and two decimals in the current culture, so 1234.5
    ''' shows as 1,234.50 where comma groups and dot separates decimals.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlLancamento.Text) Then
                txt_VlLancamento.Text = 0
            End If
            txt_VlLancamento.Text = Format(txt_VlLancamento.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counts rows in TBL_CONTABIL_LANCAMENTOS_CTB_BAIXAS for the current entry number and returns
    ''' True when there is at least one. With a non-numeric lbl_Cod, or on error, it exits early and
    ''' returns the Boolean default, False.
    ''' </summary>
    Private Function Get_Baixa() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim TbAux As New Recordset
            Dim X_Sql As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Existe Baixa do Lançamento."
            Application.DoEvents()

            With TbAux

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                X_Sql = "SELECT COUNT(*) AS TOTAL " &
                        "FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB_BAIXAS " &
                        "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, X_Sql)

                X_Sql = String.Empty

                If .Fields("TOTAL").Value > 0 Then
                    Get_Baixa = True
                Else
                    Get_Baixa = False
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Closes each open recordset and releases the references before Libera_Form runs. State 1
    ''' means open.
    ''' </summary>
    Private Sub frm_Contabil_Lancamentos_CTB_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbContabil_Lancamentos_CTB
                If .State = 1 Then .Close()
                TbContabil_Lancamentos_CTB = Nothing
            End With
            With TbContabil_Lancamentos_CTB_Total
                If .State = 1 Then .Close()
                TbContabil_Lancamentos_CTB_Total = Nothing
            End With
            With TbPermissoes
                If .State = 1 Then .Close()
                TbPermissoes = Nothing
            End With
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the toolbar and shortcut keys; each toolbar button sends its key
    ''' here. e.Shift = 0 is True only when Shift is not held, so Shift combinations of these keys
    ''' do nothing.
    ''' </summary>
    Private Sub frm_Contabil_Lancamentos_CTB_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If txt_Filial.Enabled Then
                    txt_Filial.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                'SALVA DADOS
                e.Handled = False

                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                'PESQUISA
                If TbPermissoes("X_ALTERAR").Value = True Then
                    ' When a user with alter permission searches while an entry is open for new or
                    ' edit, the user is offered a save first if Verifica_Localizar returns True
                    ' for the current code. Choosing No clears the error icons so the check below
                    ' does not block the search.
                    If Not btn_Editar.Enabled Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTABIL_LANCAMENTOS_CTB", "CD_LANCAMENTO", 0) = True Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Any remaining error icon stops the search, which keeps the user on the field
                ' that needs fixing.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome tells the search form which form called it. Localizar then loads the
                ' Codigo_Pesquisado the search left, and returns without loading when it is 0.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqContabil_Lancamentos_CTB, "frm_Contabil_Lancamentos_CTB", False, False)

                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                'IMPRIME RELATÓRIO

                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                'EVENTO RESPONSAVEL POR CARREGAR UM REGISTRO PARA EDICÃO.

                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                'CHAMA ROTINA DE EXCLUSÃO DE DADOS.

                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False
                ' Focus moves to the branch field before Cancelar reloads or resets the screen.
                If txt_Filial.Enabled Then
                    txt_Filial.Focus()
                End If

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                'INFORMAÇÕES SOBRE TABELA E PROCEDURE

                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_LANCAMENTOS_CTB", "SEL_CONTABIL_LANCAMENTOS_CTB")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contabil_Lancamentos_CTB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured key, wrapped in braces for SendKeys, so a click and
    ''' a key press share the same KeyDown guards and logic.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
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
            ' Records this form as the caller before the search key is handled. Localizar later
            ' compares frm_Chamou to "CHAMOU_CADASTRO" to decide whether to set txt_DescCampo.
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

    ''' <summary>
    ''' When another cadastro opened this form with a code, the entry is loaded once the form is
    ''' visible. Load does the same based on frm_Chamou, and whichever runs first resets
    ''' Codigo_Pesquisado, so the other one finds 0.
    ''' </summary>
    Private Sub frm_Contabil_Lancamentos_CTB_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes, and the recordsets need their connection before any Open.
    ''' </summary>
    Private Sub frm_Contabil_Lancamentos_CTB_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            _repositorioContabilidade = New ContabilidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Localizar and Gravar pass only SQL to Open, so the connection and client cursor set
            ' here are what those calls use.
            With TbContabil_Lancamentos_CTB
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbContabil_Lancamentos_CTB_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            X_Alterou_Valores = False

            Call Novo(0)
            If frm_Chamou = "CHAMOU_CADASTRO" Then
                If Codigo_Pesquisado > 0 Then Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    ' ABAIXO AS ROTINAS DE CONTROLE DA FILIAL
    '---------------------------------------------------------------------------------------------------
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' Shows the help text for the branch field while it has focus.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each keystroke is passed through Numeros as a character code, and the returned code
        ' replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The field-search key opens the same branch search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a branch. An unchanged value, compared with txt_DescCampo, skips the query. A
    ''' numeric code is looked up in the current company's branches: not found sets an error and
    ''' cancels so focus stays, found fills the description and clears the error with an empty
    ''' message.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If txt_Filial.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim TbAux As New Recordset
                    Dim X_Sql As String

                    With TbAux

                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        X_Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " &
                                 txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, X_Sql)

                        X_Sql = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling holds focus only during normal validation. When
                            ' Controla_Botoes calls this handler directly, the flag is set on a
                            ' throwaway argument.
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                    End With

                    TbAux = Nothing

                Else
                    ' Non-numeric text clears the description and marks the field as required.
                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch search with this form as caller. Unlike the account buttons, it does not
    ''' run Validating afterwards.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' ABAIXO AS ROTINAS DE CONTROLE DO DOCUMENTO
    '-----------------------------------------------------------------------------
    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        ' Help text for the document number field.
        Call ComFocus(Me, txt_Documento, "Número do Documento fiscal.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Documento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Documento.Validating
        Try
            ' An unchanged value skips the check. Empty or blank text sets the error, while any
            ' other text clears it. Gravar adds its own numeric check on top of this.
            If txt_Documento.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Documento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Exactly empty text sets an error. Whitespace-only text leaves without checking the format,
    ''' and Gravar's period check then receives that text. Other text goes through Format_Data, and
    ''' a False result keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtLancamento.Text) = "" Then
                Exit Sub
            ElseIf Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter permission are prompted. In new or edit mode (Edit disabled), the
    ''' prompt offers Yes, No and Cancel, with Cancel as the default. Afterwards, closing is
    ''' cancelled while any error icon remains. For example, a Yes whose save fails validation keeps
    ''' the form open, while No clears the icons and lets it close.
    ''' </summary>
    Private Sub frm_Contabil_Lancamentos_CTB_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed right away
                                ' after the user declines to save.
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select

                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' ABAIXO AS ROTINAS DE CONTROLE DO TITULO
    '-----------------------------------------------------------------------------
    Private Sub txt_VlTitulo_GotFocus(sender As Object, e As EventArgs) Handles txt_VlLancamento.GotFocus
        ' Help text for the entry value field.
        Call ComFocus(Me, txt_VlLancamento, "Valor do Título.", 0)
    End Sub

    Private Sub txt_VlTitulo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlLancamento.KeyPress
        ' NumerosD receives the current text of the active control as well as the key code, unlike
        ' the Numeros filter used on the code fields.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_LostFocus(sender As Object, e As EventArgs) Handles txt_VlLancamento.LostFocus
        Call SemFocus(Me, txt_VlLancamento, 1)
    End Sub

    Private Sub txt_VlTitulo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlLancamento.Validating
        Try
            ' The error is cleared only for a positive number, so zero or negative values keep the
            ' error Gravar set. The field is then reformatted in either case.
            If IsNumeric(txt_VlLancamento.Text) AndAlso txt_VlLancamento.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlLancamento, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " CONTROLE DE ALTERACAO NO VALOR DO TITULO"

    Private Sub txt_VlTitulo_TextChanged(sender As Object, e As EventArgs) Handles txt_VlLancamento.TextChanged
        ' Fires for any text change, including programmatic ones, so the flag does not mean the
        ' user typed.
        X_Alterou_Valores = True
    End Sub

#End Region

    '-----------------------------------------------------------------------------
    ' ABAIXO AS ROTINAS DE CONTROLE DA CONTA CONTABIL DE CREDITO
    '-----------------------------------------------------------------------------
    Private Sub txt_Conta_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.GotFocus
        ' Help text for the credit account field.
        Call ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)
    End Sub

    Private Sub txt_Conta_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.LostFocus
        Call SemFocus(Me, txt_Conta_Credito, 1)
    End Sub

    Private Sub txt_Conta_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Credito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Credito_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Credito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Credito.Validating
        Try
            ' Using the same account code for credit and debit is refused. The error is set but
            ' the event is not cancelled, so focus can leave and Gravar is blocked by the error
            ' icon instead. For example, 1101 in both fields shows this message.
            If Not txt_Conta_Credito.Text = "" AndAlso txt_Conta_Credito.Text.Equals(txt_Conta_Debito.Text) Then
                lbl_Conta_Credito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Conta Contábil já informada a Débito", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears any earlier error before the lookup sets the result of this check.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)


            If IsNumeric(txt_Conta_Credito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Crédito."
                Application.DoEvents()

                Dim TbAux As New Recordset
                Dim X_Sql As String

                With TbAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only accounts of the current company with X_TIPO = 0 are accepted. An
                    ' account of another type gives "not found".
                    X_Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " &
                             txt_Conta_Credito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND X_TIPO = 0"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, X_Sql)

                    X_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Credito.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                TbAux = Nothing
            Else
                ' A non-numeric or empty account clears its description without an error, because
                ' the account is optional and Gravar stores NULL for it.
                lbl_Conta_Credito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click
        Try
            ' The "_Credito" suffix on frm_Nome is the only difference from the debit button's
            ' call to the same account search. Validating then runs directly to fill the
            ' description of whatever code is now in the field.
            frm_Nome = Me.Name & "_Credito"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            ' Called with fresh arguments, so a failed lookup sets the error icon but cannot hold
            ' focus.
            Call txt_Conta_Credito_Validating(sender, New CancelEventArgs)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.GotFocus
        ' Help text for the debit account field.
        Call ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)
    End Sub

    Private Sub txt_Conta_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.LostFocus
        Call SemFocus(Me, txt_Conta_Debito, 1)
    End Sub

    Private Sub txt_Conta_Debito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Debito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Debito_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Mirrors the credit handler with the fields swapped: it rejects the credit code, looks up
    ''' X_TIPO = 0 accounts of the current company, and clears the description for non-numeric text.
    ''' </summary>
    Private Sub txt_Conta_Debito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Debito.Validating
        Try
            If Not txt_Conta_Debito.Text = "" AndAlso txt_Conta_Debito.Text.Equals(txt_Conta_Credito.Text) Then
                lbl_Conta_Debito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Conta Contábil já informada a Crédito", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Conta_Debito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Débito."
                Application.DoEvents()

                Dim TbAux As New Recordset
                Dim X_Sql As String

                With TbAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " &
                             txt_Conta_Debito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND X_TIPO = 0"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, X_Sql)

                    X_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Debito.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbAux = Nothing
            Else
                lbl_Conta_Debito.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click
        Try
            ' The "_Debito" suffix tells the shared account search this call is for the debit
            ' field; Validating then loads the description.
            frm_Nome = Me.Name & "_Debito"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            Call txt_Conta_Debito_Validating(sender, New CancelEventArgs)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Referente_GotFocus(sender As Object, e As EventArgs) Handles txt_Complemento.GotFocus
        ' Help text for the complement field, which Gravar stores as typed in DS_COMPLEMENTO.
        Call ComFocus(Me, txt_Complemento, "Informações de Referência do Lançamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(sender As Object, e As EventArgs) Handles txt_Complemento.LostFocus
        Call SemFocus(Me, txt_Complemento, 1)
    End Sub

    '-----------------------------------------------------------------------------
    ' ABAIXO AS ROTINAS DE CONTROLE DA HISTORICO
    '-----------------------------------------------------------------------------
    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        ' Help text for the history code field.
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Historico_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An unchanged value skips the query. Only active histories (X_ATIVO = 1) are accepted. On
    ''' success the description is written first, because MontarInformacaoHistorico only appends to
    ''' it, using the ID of the last loaded entry. For a new entry with empty lbl_Cod, nothing is
    ''' appended.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                Application.DoEvents()

                Dim TbAux As New Recordset
                Dim X_Sql As String

                With TbAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " &
                             txt_Historico.Text & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, X_Sql)

                    X_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                        MontarInformacaoHistorico(idLancamento)
                    End If
                    .Close()

                End With

                TbAux = Nothing
            Else
                ' A non-numeric or empty code clears the description without an error, because the
                ' history is optional and Gravar stores NULL.
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Appends extra parts to lbl_Historico, so each caller sets the plain description first. It
    ''' runs only when lbl_Cod has a value, reads the flags configured for the history code, and
    ''' adds document, entity, parcel, cheque, reference and complement values as pipe-separated
    ''' parts. It then adds an observation or NFS-e number depending on the origin shown in
    ''' lbl_Origem.
    ''' </summary>
    Private Sub MontarInformacaoHistorico(idLancamento As Integer)
        If lbl_Cod.Text <> "" Then
            Dim serviceHistorico As New Mivorio.Empresarial.Servico.HistoricoContabil
            configuracaoHistorico = serviceHistorico.BuscarConfiguracoesHistorico(txt_Historico.Text)

            ' The cheque lookup runs before the configuration check. lbl_Cod's text is converted
            ' to the Integer parameter, so it must hold a number here.
            Dim cheque As String = BuscarChequeLancamento(cdOrigem, lbl_Cod.Text)

            If configuracaoHistorico IsNot Nothing Then
                Dim informacoes As New InformacoesAdicionaisLancamentoCTB

                ' The additional values come from the service for the CD_ID in idLancamento, not
                ' from the fields on screen.
                informacoes = serviceHistorico.BuscarInformacoesLancamentoContabil(idLancamento)

                Dim sb As New StringBuilder
                If informacoes IsNot Nothing Then

                    If configuracaoHistorico.xDocumento Then
                        ' Only the document part starts with " - ", so it separates the
                        ' description from the first appended value.
                        If informacoes.nrDocumento <> "" Then sb.Append($" - {informacoes.nrDocumento}|")
                    End If

                    If configuracaoHistorico.xEntidade Then
                        If informacoes.dsEntidade <> "" Then sb.Append($"|{informacoes.dsEntidade}|")
                    End If

                    If configuracaoHistorico.xParcela Then
                        If informacoes.nrParcela <> "" Then sb.Append($"|{informacoes.nrParcela}|")
                    End If

                    If cheque <> "" Then
                        If configuracaoHistorico.xCheque Then sb.Append($"|{cheque}|")
                    End If

                    If configuracaoHistorico.xReferente Then
                        If informacoes.dsReferente <> "" Then sb.Append($"|{informacoes.dsReferente}|")
                    End If

                    If configuracaoHistorico.xComplemento Then
                        If informacoes.dsComplemento <> "" Then sb.Append($"|{informacoes.dsComplemento}|")
                    End If
                End If
                ' Collapses adjacent delimiters between parts. For example, document 123 and
                ' entity CLIENTE X build " - 123||CLIENTE X|", which becomes " - 123|CLIENTE X|".
                ' The next step then drops the last character, so the label reads "DESCRIPTION -
                ' 123|CLIENTE X".
                sb.Replace("||", "|")

                ' Runs only when something was appended; Substring removes the trailing pipe.
                If sb.Length > 0 Then lbl_Historico.Text += sb.ToString.Substring(0, sb.Length - 1)

                ' The origin number is the text before the first space of the label. For example,
                ' "200 - CONHECIMENTO DE TRANSPORTE - CTE" gives 200, which is why Verifica_Origem
                ' labels must start with the code.
                Dim origem As Int16 = Convert.ToInt16(lbl_Origem.Text.Split(" "c)(0))
                Dim historico As Mivorio.Empresarial.BD.Tabelas.Contabilidade.HistoricoContabil = _repositorioContabilidade.ObterHistoricoContabilPorCodigo(txt_Historico.Text)
                Select Case origem
                    Case 2, 3
                        ' For origins 2 and 3, the observation is read from the txt_OBS box of the
                        ' Lancamentos Diarios form's default instance, not from the database. When
                        ' the history allows it, up to 30 characters are appended: a 45-character
                        ' text becomes its first 30 characters plus " ...".
                        Dim obs As String = frm_Financeiro_Lancamentos_Diarios.txt_OBS.Text
                        If historico.UsarObservacaoComplementoLancamentoDiario And Not String.IsNullOrWhiteSpace(obs) Then lbl_Historico.Text += $"|{If(obs.Length > 30, $"{obs.Substring(0, 30)} ...", obs)}|"
                        Exit Sub
                    ' For note origins, the note is loaded with lbl_Cod converted to Int32 as its
                    ' key: purchase notes for 30, sales notes for 1, and other notes for 31 and
                    ' 32.
                    Case 1, 30, 31, 32 'notas
                        Dim obs As String = ""
                        Select Case origem
                            Case 30
                                obs = _repositorioContabilidade.ObterEntidade(Of Mivorio.Empresarial.Entities.Faturamento.NotaCompra.NotaCompra)(Convert.ToInt32(lbl_Cod.Text)).Observacao
                            Case 1
                                Dim nota As Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal = _repositorioContabilidade.ObterEntidade(Of Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal)(Convert.ToInt32(lbl_Cod.Text))
                                obs = nota.Observacao
                                ' The NFS-e number is appended only when the history enables it,
                                ' the note's status is Transmitida, and the note has an NFS-e
                                ' number.
                                If historico.ExibirNumeroNfse And nota.Status = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Transmitida And nota.NumeroNFSe IsNot Nothing Then
                                    lbl_Historico.Text += $"|Nr NFS-e {nota.NumeroNFSe}|"
                                End If
                            Case 31, 32
                                obs = _repositorioContabilidade.ObterEntidade(Of Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.OutrasNotas)(Convert.ToInt32(lbl_Cod.Text)).Observacao
                        End Select
                        ' The note's observation follows the same 30-character cut as the
                        ' daily-entry observation, gated by the history's ComplementoNotaFiscal
                        ' flag.
                        If historico.ComplementoNotaFiscal And Not String.IsNullOrWhiteSpace(obs) Then lbl_Historico.Text += $"|{If(obs.Length > 30, $"{obs.Substring(0, 30)} ...", obs)}|"
                        Exit Sub
                    ' Other origins, including 99, add nothing beyond the configured parts built
                    ' above.
                    Case Else
                        Exit Sub
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' For origins 2 to 6, looks for a cheque number for the given entry number in four tables, in
    ''' this order: receivable write-offs, daily current-account entries, transfers (matched on
    ''' CD_TRANSFERENCIAS) and payable write-offs. Each query runs only while the result so far is
    ''' the empty string. Any other origin returns the empty string without querying.
    ''' </summary>
    Private Function BuscarChequeLancamento(cdOrigem As Integer, cdLancamento As Integer)
        Dim cheque As String = ""
        Select Case cdOrigem
            Case 2, 3, 4, 5, 6
                cheque = retornarValorConsulta(Of String)($"SELECT NR_CHEQUE FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE CD_LANCAMENTO = {cdLancamento}", "", False)
                If cheque = "" Then cheque = retornarValorConsulta(Of String)($"SELECT NR_CHEQUE FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = {cdLancamento}", "", False)
                If cheque = "" Then cheque = retornarValorConsulta(Of String)($"SELECT NR_CHEQUE FROM TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE CD_TRANSFERENCIAS = {cdLancamento}", "", False)
                If cheque = "" Then cheque = retornarValorConsulta(Of String)($"SELECT NR_CHEQUE FROM TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE CD_LANCAMENTO = {cdLancamento}", "", False)
        End Select

        Return cheque
    End Function

    ''' <summary>
    ''' Opens the generic search for histories, with the "_Historicos" suffix on frm_Nome and this
    ''' form as caller. It does not run Validating afterwards.
    ''' </summary>
    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            frm_Chamou = Me.Name

            frm_Nome = Me.Name & "_Historicos"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change log viewer opens only for a saved entry, that is, when lbl_Cod is numeric.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ' Help text for the entity field.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Unlike the code fields, the entity field filters keys through Letras, and Validating
        ' handles non-numeric text by opening the entity search.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Numeric text is matched either as CD_ENTIDADE or against the cleaned CPF/CNPJ, and the first
    ''' row returned gives the description. Non-empty non-numeric text opens the entity search; if
    ''' the field is still non-numeric afterwards, it is cleared. An empty field clears the
    ''' description with no error.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim TbAux As New Recordset
                Dim X_Sql As String

                With TbAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                            "WHERE (CD_ENTIDADE = " & txt_Entidade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, X_Sql)

                    X_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                TbAux = Nothing
            Else
                If txt_Entidade.Text <> "" Then
                    ' Mid keeps the first 19 characters of the form name, so frm_Nome becomes
                    ' "frm_Contabil_Lancam_Entidade". This differs from the full form name that
                    ' btn_Entidade_Click sets for the same search form.
                    frm_Nome = Mid(Me.Name, 1, 19) & "_Entidade"
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    If Not IsNumeric(txt_Entidade.Text) Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Entidade.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' Opens the entity search with the full form name as frm_Nome and does not run
            ' Validating afterwards.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The cost breakdown opens only for a saved entry, with this form recorded as the caller.
    ''' </summary>
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub
End Class
